Partial Public Class CLS_Main

    ''' <summary>
    ''' Drives a Frm_Splash as a progress window: one step per entry of the text list, whose
    ''' current entry shows in l_txt. The list is kept by reference, so entries the caller adds
    ''' after construction count too.
    ''' </summary>
    Public Class Splash
        Private _Frm As Frm_Splash
        Private _Texts As ArrayList
        Private _Index As Integer

        ''' <summary>
        ''' "Default" as title or version shows the application's own title or version.
        ''' </summary>
        Public Sub New(ByVal PForm As Frm_Splash, ByVal PTexts As ArrayList, ByVal PTopMost As Boolean, ByVal PTitle As String, ByVal PVersion As String, ByVal PMail As String, ByVal PTel As String)
            _Frm = PForm
            _Texts = PTexts
            If PTitle = "Default" Then PTitle = My.Application.Info.Title
            If PVersion = "Default" Then PVersion = My.Application.Info.Version.ToString
            _Frm.TopMost = PTopMost
            _Frm.l_title.Text = PTitle
            _Frm.l_Ver.Text = PVersion
            _Frm.l_auther.Text = Trim(PMail & "   " & PTel)
            _Frm.l_txt.Text = ""
            _Frm.l_progress.Text = ""
        End Sub

        ''' <summary>
        ''' PNext True moves one step on; False moves to step PValue. The bar, its text and the
        ''' percentage follow.
        ''' </summary>
        Public Sub Add_Value(ByVal PNext As Boolean, ByVal PValue As Integer)
            _Index = If(PNext, _Index + 1, PValue)
            Dim Count As Integer = If(_Texts Is Nothing, 0, _Texts.Count)
            _Frm.p1.Maximum = Math.Max(Count, 1)
            _Frm.p1.Value = Math.Max(0, Math.Min(_Index, _Frm.p1.Maximum))
            If _Index >= 1 And _Index <= Count Then _Frm.l_txt.Text = CStr(_Texts(_Index - 1))
            _Frm.l_progress.Text = (_Frm.p1.Value * 100 \ _Frm.p1.Maximum) & " %"
            Refresh()
        End Sub

        ''' <summary>
        ''' A control as parent means the form it sits on.
        ''' </summary>
        Public Sub Show(ByVal PParent As IWin32Window)
            If TypeOf PParent Is Control Then PParent = CType(PParent, Control).FindForm()
            _Frm.Show(PParent)
            Refresh()
        End Sub

        Public Sub Refresh()
            _Frm.Refresh()
            Application.DoEvents()
        End Sub

        Public Sub Hide()
            If Not _Frm.IsDisposed Then _Frm.Close()
        End Sub
    End Class

End Class
