''' <summary>
''' Holds form appearance settings in one value: fonts for form, text box, label, masked box, button
''' and grid, right-to-left and alignment modes, colors and auto-scale mode. Font fields default to
''' Nothing, and copies share the same Font instances.
''' </summary>
Public Structure STRU_SETTING_FORMS
    Dim Font_Form As System.Drawing.Font
    Dim Font_TextBox As System.Drawing.Font
    Dim Font_Label As System.Drawing.Font
    Dim Font_MaskedTextBox As System.Drawing.Font
    Dim RightToLeft_Masked As System.Windows.Forms.RightToLeft
    Dim RightToLeft_Form As System.Windows.Forms.RightToLeft
    Dim RightToLeft_TextBox As System.Windows.Forms.RightToLeft
    Dim TextAlign As System.Windows.Forms.HorizontalAlignment

    Dim Font_Radif_Dgv As System.Drawing.Font
    Dim Font_Row_Dgv As System.Drawing.Font

    Dim Font_Button As System.Drawing.Font

    Dim Color_BK_Form As System.Drawing.Color
    Dim Color_BK_Dgv As System.Drawing.Color
    Dim Color_TC_Dgv As System.Drawing.Color

    Dim Scale_Moode_Form As System.Windows.Forms.AutoScaleMode
End Structure
