''' <summary>
''' Dialog for choosing a cell display format. Picking a type in listType, or changing the decimal
''' count, calls ShowFormat, which rebuilds the preview text and the format string kept in
''' MFormatString. The OK and Cancel buttons close the form with the matching DialogResult.
''' </summary>
Public Class Frm_FormatCell
    ''' <summary>
    ''' Holds the format string built by ShowFormat; it is empty when zero decimals are chosen.
    ''' </summary>
    Public MFormatString As String


    Public Sub ShowFormat(ByVal PSample As String, ByVal PNull As String, ByVal PDecimal As Integer)
        If PDecimal <> 0 Then
            PSample = PSample & "." & Common.CLS_Main.Replicate("0", PDecimal)
            MFormatString = "#####" & Common.CLS_Main.Replicate("#", PDecimal)
            ' This replaces the value set just above, so for two decimals the result is "N2".
            MFormatString = "N" & PDecimal
        Else
            MFormatString = ""
        End If
        t_sample.Text = PSample
        t_null_value.Text = PNull
    End Sub

    Private Sub listType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listType.SelectedIndexChanged
        ' Hides the decimal controls for every type; only the Numeric case shows them again.
        t_decimal.Visible = False
        KryptonLabel3.Visible = False
        Select Case listType.SelectedIndex

            Case FormatType.No_Formatting
                ShowFormat("12345", Nothing, 0)

            Case FormatType.Numeric
                t_decimal.Visible = True
                KryptonLabel3.Visible = True
                ShowFormat("12345", Nothing, CInt(t_decimal.Value))

            Case FormatType.Currency

            Case FormatType.DateTime

        End Select
    End Sub

    Private Sub Frm_FormatCell_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex raises SelectedIndexChanged, which fills the preview when the form
        ' opens.
        listType.SelectedIndex = 0
    End Sub

    Private Sub t_decimal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_decimal.ValueChanged
        ' Rebuilds the preview and format string each time the decimal count changes.
        ShowFormat("12345", Nothing, CInt(t_decimal.Value))
    End Sub

    Private Sub c_run_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_run.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub c_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles c_exit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
