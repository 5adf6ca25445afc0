' Loads a text resource embedded in the running assembly and shows it in a text box when the form
' opens. The text box is resized with the form.
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection

Public Class frmReport
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LoadLicense()

    End Sub
    Private Sub frmReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        txtReport.Width = Me.Width - 5
        txtReport.Height = Me.Height - 35
    End Sub
    Private Sub LoadLicense()
        Dim objReader As BinaryReader
        Dim byte_arr() As Byte
        Dim objStream As Stream

        ' The stream is read in one call using its full length, so the whole resource is held in
        ' memory before conversion.
        objStream = Assembly.GetExecutingAssembly().GetManifestResourceStream("PhotoFilterSpace.License.txt")
        objReader = New BinaryReader(objStream)
        byte_arr = objReader.ReadBytes(CInt(objStream.Length))
        objReader.Close()
        objStream.Close()

        txtReport.Text = ByteToString(byte_arr)
        ' The selection is cleared so the text opens unselected with the caret at the start.
        txtReport.SelectionStart = 0
        txtReport.SelectionLength = 0
    End Sub
    Private Function ByteToString(ByVal arrBytes() As Byte) As String
        Dim i As Integer
        Dim str As String

        For i = LBound(arrBytes) To UBound(arrBytes)
            ' Each byte becomes exactly one character through Chr. An empty array skips the loop
            ' and returns Nothing.
            str = str & Chr(arrBytes(i))
        Next

        Return str
    End Function
End Class
