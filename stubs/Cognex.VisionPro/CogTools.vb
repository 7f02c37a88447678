' Stand-in for Cognex VisionPro (tools, tool groups, jobs, .vpp files, camera): Cognex VisionPro can't be had here. Written only from how src/ calls it.
Namespace Cognex.VisionPro

    ''' <summary>Any tool that a tool group holds or a .vpp file stores.</summary>
    Public Interface ICogTool
    End Interface

    Public Enum CogToolResultConstants
        Accept = 0
        [Error] = 1
    End Enum

    ''' <summary>How the last run went.</summary>
    <Serializable>
    Public Class CogRunStatus
        Public Property Result As CogToolResultConstants
        Public Property Message As String = ""
    End Class

    ''' <summary>An image tool: Run makes OutputImage from InputImage; an error is kept in RunStatus.</summary>
    <Serializable>
    Public MustInherit Class CogToolBase
        Implements ICogTool

        Public Property InputImage As ICogImage
        Public ReadOnly Property OutputImage As ICogImage
        Public ReadOnly Property RunStatus As New CogRunStatus

        Public Sub Run()
            _OutputImage = Nothing
            Try
                _OutputImage = Execute()
                RunStatus.Result = CogToolResultConstants.Accept
                RunStatus.Message = ""
            Catch ex As Exception
                RunStatus.Result = CogToolResultConstants.Error
                RunStatus.Message = ex.Message
            End Try
        End Sub

        Protected MustOverride Function Execute() As ICogImage

        Protected Function Input() As CogImageBase
            If InputImage Is Nothing Then Throw New InvalidOperationException("No input image.")
            Return DirectCast(InputImage, CogImageBase)
        End Function
    End Class

    Public Enum CogSerializationOptionsConstants
        All = 0
    End Enum

    ''' <summary>
    ''' Saves and loads tools, tool groups, jobs and cameras (.vpp files). The format is this stand-in's own: a header
    ''' line, the formatter's type, then the object written by that formatter.
    ''' </summary>
    Public NotInheritable Class CogSerializer
        Private Const Header As String = "CalneRen stand-in vision object file 1"

        Public Shared Function LoadObjectFromFile(path As String) As Object
            Using fs = IO.File.OpenRead(path), r As New IO.BinaryReader(fs)
                If r.ReadString() <> Header Then Throw New IO.InvalidDataException("Not a vision object file: " & path)
                Dim f = DirectCast(Activator.CreateInstance(Type.GetType(r.ReadString(), True)), Runtime.Serialization.IFormatter)
                Return f.Deserialize(fs)
            End Using
        End Function

        Public Shared Sub SaveObjectToFile(obj As Object, path As String, formatterType As Type, options As CogSerializationOptionsConstants)
            Dim f = DirectCast(Activator.CreateInstance(formatterType), Runtime.Serialization.IFormatter)
            Using fs = IO.File.Create(path), w As New IO.BinaryWriter(fs)
                w.Write(Header)
                w.Write(formatterType.AssemblyQualifiedName)
                w.Flush()
                f.Serialize(fs, obj)
            End Using
        End Sub
    End Class

    Public Class CogCompleteEventArgs
        Inherits EventArgs
        ''' <summary>The image the finished acquisition took.</summary>
        Public Property Image As ICogImage
    End Class

    ''' <summary>A camera: Flush drops what waits in it; StartAcquire takes an image and ends with Complete.</summary>
    Public Interface ICogAcqFifo
        Sub Flush()
        Sub StartAcquire()
        Event Complete(sender As Object, e As CogCompleteEventArgs)
    End Interface

    ''' <summary>
    ''' Camera stand-in (a device can't be had here): it is stored in a .vpp like a tool and names an image file;
    ''' each acquisition reads that file and hands it over with Complete. Nothing waits in it for Flush to drop.
    ''' </summary>
    <Serializable>
    Public Class CogFileAcqFifo
        Implements ICogTool, ICogAcqFifo

        Public Property ImageFileName As String

        <NonSerialized> Public Event Complete(sender As Object, e As CogCompleteEventArgs) Implements ICogAcqFifo.Complete

        Public Sub Flush() Implements ICogAcqFifo.Flush
        End Sub

        Public Sub StartAcquire() Implements ICogAcqFifo.StartAcquire
            Dim e As New CogCompleteEventArgs
            Using t As New ImageFile.CogImageFileTool
                t.Operator.Open(ImageFileName, ImageFile.CogImageFileModeConstants.Read)
                t.Run()
                e.Image = t.OutputImage
            End Using
            RaiseEvent Complete(Me, e)
        End Sub
    End Class

End Namespace

Namespace Cognex.VisionPro.ToolGroup

    ''' <summary>Tools kept by name.</summary>
    <Serializable>
    Public Class CogToolGroup
        Implements ICogTool
        Public ReadOnly Property Tools As New Dictionary(Of String, ICogTool)
    End Class

End Namespace

Namespace Cognex.VisionPro.QuickBuild

    <Serializable>
    Public Class CogJob
        Public Property VisionTool As ICogTool
    End Class

    ''' <summary>Jobs kept by name.</summary>
    <Serializable>
    Public Class CogJobManager
        Private ReadOnly jobs As New Dictionary(Of String, CogJob)

        ''' <summary>The job of that name; an unknown name throws.</summary>
        Public Property Job(name As String) As CogJob
            Get
                Return jobs(name)
            End Get
            Set(value As CogJob)
                jobs(name) = value
            End Set
        End Property

        ''' <summary>Empties the user result queue (the stand-in keeps no results, so there is nothing to drop).</summary>
        Public Sub UserQueueFlush()
        End Sub

        ''' <summary>Empties the failure queue (likewise empty here).</summary>
        Public Sub FailureQueueFlush()
        End Sub
    End Class

End Namespace

' Namespaces that src/ imports without using anything from them.
Namespace Cognex.VisionPro.Caliper
    ''' <summary>Nothing from this namespace is used.</summary>
    Public NotInheritable Class Placeholder
    End Class
End Namespace
Namespace Cognex.VisionPro.ToolBlock
    ''' <summary>Nothing from this namespace is used.</summary>
    Public NotInheritable Class Placeholder
    End Class
End Namespace
Namespace Cognex.VisionPro.Exceptions
    ''' <summary>Nothing from this namespace is used.</summary>
    Public NotInheritable Class Placeholder
    End Class
End Namespace
Namespace Cognex.VisionPro.CalibFix.Implementation
    ''' <summary>Nothing from this namespace is used.</summary>
    Public NotInheritable Class Placeholder
    End Class
End Namespace
Namespace Cognex.VisionPro.PMAlign.Controls
    ''' <summary>Nothing from this namespace is used.</summary>
    Public NotInheritable Class Placeholder
    End Class
End Namespace
