' A user control for a top bar: on load it hooks a mouse-hover help handler onto every nested
' child control, double-clicking the first picture resets the parent form's caption and minimizes
' it, and clicking the title shows the server name.
Imports System.Windows.Forms.Keys

Public Class MyTopMenu
  Inherits System.Windows.Forms.UserControl


  Public myDad As GARTATEC.frmBellerophon
  Public myMum As GARTATEC.frmBellerophon

  Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
  End Sub

  Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
    ParentForm.Text = cnstMainTabPageOn
    ParentForm.WindowState = FormWindowState.Minimized
  End Sub

  Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
  End Sub

  Private Sub lblTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitle.Click
    cMsgBoxOK("Ok", "Current Server Name is '" & cnstSERVERNAME & "'", "System Server Info", False, False)
  End Sub

  Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click

  End Sub

  ''' <summary>
  ''' Reads the hovered control's Text late-bound; if that throws or gives an empty string, "Help"
  ''' is used before passing the control's name and myDad to ShowHelp.
  ''' </summary>
  Private Sub DoHelp(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim sText As String
    Try
      sText = sender.text
    Catch ex As Exception
      sText = "Help"
    End Try
    If sText = "" Then sText = "Help"
    ShowHelp(Me.Name, sender.Name, Me.myDad, sText, Nothing)
  End Sub

  ''' <summary>
  ''' Depth-first recursion: each control's descendants get the handler before the control itself.
  ''' </summary>
  Private Sub ItterateControls(ByVal ParentCont As Control)
    For Each thisControl As Control In ParentCont.Controls
      If thisControl.Controls.Count > 0 Then
        ItterateControls(thisControl)
      End If
      Try
        AddHandler thisControl.MouseHover, AddressOf Me.DoHelp
      Catch ex As Exception

      End Try
    Next
  End Sub

  Private Sub frmGen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    ' Starting from Me hooks only the descendants, not this control.
    ItterateControls(Me)


  End Sub

End Class
