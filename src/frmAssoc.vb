''' <summary>
''' Lets the user choose which image extensions open with this application, and stores that choice
''' in the registry through clsNGSRegistry. On load, eight extensions are listed, and each one whose
''' default value already equals the product name plus ".setting" starts checked. The two selection
''' buttons only toggle the check boxes, so nothing is written until cmdUse_Click. That handler
''' links checked extensions to the key and unlinks unchecked ones that still point at it. It then
''' writes the key's open command and icon, or deletes the key if nothing is checked. A shared
''' default instance lets other code reach one form object through DefInstance.
''' </summary>
Public Class frmAssoc

#Region " Windows Form Designer generated code "

    Private Shared frmDefInstance As frmAssoc
    Private Shared IniDefInstance As Boolean

    Public Shared Property DefInstance() As frmAssoc
        Get
            ' A disposed form is replaced, so DefInstance never hands back a closed window; the
            ' flag tells the constructor that this object is being built as the default.
            If frmDefInstance Is Nothing OrElse frmDefInstance.IsDisposed Then
                IniDefInstance = True
                frmDefInstance = New frmAssoc()
                IniDefInstance = False
            End If
            DefInstance = frmDefInstance
        End Get
        Set(ByVal Value As frmAssoc)
            frmDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        If frmDefInstance Is Nothing Then
            ' Outside DefInstance, a new object becomes the default only if this form's type
            ' declares the entry point; any reflection failure is swallowed and leaves no default.
            If IniDefInstance Then
                frmDefInstance = Me
            Else
                Try
                    'The start-up form's first instance becomes the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        frmDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region " Vars "

    Private Declare Sub SHChangeNotify Lib "shell32.dll" _
        (ByVal wEventId As Integer, _
         ByVal uFlags As Integer, _
         ByVal dwItem1 As Integer, _
         ByVal dwItem2 As Integer)

#End Region

#Region " Form events "

    Private Sub frmAssoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call changeLanguage("frmAssociation")
        With lsvAss
            .Items.Clear()
            With .Items
                .Add(".bmp")
                .Add(".gif")
                .Add(".jpg")
                .Add(".jpeg")
                .Add(".png")
                .Add(".ico")
                .Add(".emf")
                .Add(".wmf")
            End With
            For a = 0 To .Items.Count - 1
                ' Only an exact match counts, so an extension that is linked to another program
                ' stays unchecked.
                If clsNGSRegistry.QueryValue(0, .Items.Item(a).Text, "", "") = Application.ProductName & ".setting" Then
                    .Items.Item(a).Checked = True
                End If
            Next
        End With
    End Sub

#End Region

#Region " Command buttons events "

    Private Sub cmdVse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVse.Click
        Call Selections(True)
    End Sub

    Private Sub cmdNic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNic.Click
        Call Selections(False)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUse.Click
        Dim Koren As String = Application.ProductName & ".setting"
        With lsvAss
            For a = 0 To .Items.Count - 1
                If .Items.Item(a).Checked Then
                    clsNGSRegistry.CreateValue(0, .Items.Item(a).Text, "", Koren)
                Else
                    ' The link is removed only while it still names this program, so an
                    ' association made by another application is kept.
                    If clsNGSRegistry.QueryValue(0, .Items.Item(a).Text, "", "") = Koren Then clsNGSRegistry.DeleteValue(0, .Items.Item(a).Text, "")
                End If
            Next
            ' The meaning of the False argument is set by clsNGSRegistry.
            If .CheckedItems.Count = 0 Then
                clsNGSRegistry.DeleteKey(0, Koren, False)
            Else
                ' The quotes around the program and %1 keep a path with spaces as a single argument.
                clsNGSRegistry.CreateValue(0, Koren & "\Shell\Open\Command", "", """" & Application.ExecutablePath & """ ""%1""")
                ' ",0" picks the first icon resource inside the executable.
                clsNGSRegistry.CreateValue(0, Koren & "\DefaultIcon", "", Application.ExecutablePath & ",0")
            End If
        End With
        ' This runs once, after every registry write, so the shell is told only about the finished
        ' state.
        SHChangeNotify(&H8000000, &H1000, 0, 0)
        Me.Close()
    End Sub

#End Region

#Region " Procedures "

    ''' <summary>
    ''' The value is applied to every item in turn.
    ''' </summary>
    Private Sub Selections(ByVal YesNo As Boolean)
        For a = 0 To lsvAss.Items.Count - 1
            lsvAss.Items.Item(a).Checked = YesNo
        Next
    End Sub

#End Region

End Class
