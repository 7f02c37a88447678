' Stand-in for the maker's FXPLC library (machine error modes): the library can't be had here. Written only from how src/ calls it.
Namespace FXPLC

    ''' <summary>How the machine goes on after an error message.</summary>
    Public Enum ReturnMode
        NormalContinue
    End Enum

    ''' <summary>The machine state an error message asks for.</summary>
    Public Enum MachineState
        EmergencyStop
    End Enum

End Namespace
