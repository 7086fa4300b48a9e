Public Class FileOpenEx
    Inherits System.ComponentModel.Component

    Private mFile As String = ""
    Friend mFilter As String = ""
    ''' <summary>
    ''' Adding itself to the container lets the container dispose it.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    ''' <summary>
    ''' Empty until ShowOpen returns; afterwards it is the full path, or empty if Cancel was
    ''' pressed.
    ''' </summary>
    Public ReadOnly Property File()
        Get
            Return mFile
        End Get
    End Property
    Public WriteOnly Property Filter()
        Set(ByVal Value)
            ' Give the extension without a dot, for example "txt". An empty or blank value shows
            ' all files.
            mFilter = Value.ToString
        End Set
    End Property
    Public Sub ShowOpen()
        ' A new form on each call, so no folder position carries over between calls.
        Dim f As New frmMain
        f.mFilter = mFilter
        f.ShowDialog()
        ' Read after the modal dialog closes, from the label that its buttons set.
        mFile = f.lblFile.Text.Trim
        ' A form shown modally is not disposed when it closes.
        f.Dispose()
    End Sub
    Public Sub About()
        MsgBox("FileOpenEx Created By J. Doe 4/09/2006. ©2006 J Doe." & vbCrLf & "Requires donation if used in commercial or shareware applications" & vbCrLf & "http://www.apps.example")
    End Sub
End Class
