' Copies one column value from a data row into a form control, choosing the column by the
' control's Tag. It handles custom combo and text boxes, standard text-like controls, check boxes,
' a colour button and a custom picture box. DR is late-bound, so any object whose Item accepts a
' column name works. A DBNull value resets the control instead of being assigned.
Imports System.IO
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class CLS_Main
    Private Shared Function Get_Value_Tag(ByVal DR As Object, ByVal C2 As Control, Optional ByVal ShowError As Boolean = True) As Boolean
        ' Assigning Nothing makes the Boolean result False, so only the two custom control
        ' branches report True and every other control type returns False.
        Get_Value_Tag = Nothing

        If TypeOf C2 Is GALVANIX.RALDATEC_ComboBox Then
            With CType(C2, GALVANIX.RALDATEC_ComboBox)
                ' Appending "" turns a Nothing save field into an empty string, so the item is set
                ' only when both Tag and U_SaveField are non-empty; True is returned even when
                ' nothing is set.
                If C2.Tag <> "" And Not .U_SaveField & "" = "" Then ._Set_Item(DR.Item(C2.Tag), .U_SaveField)
            End With
            Return True
        End If
        If TypeOf C2 Is GALVANIX.RALDATEC_TextBoxExc Then
            If C2.Tag <> "" Then
                With CType(C2, GALVANIX.RALDATEC_TextBoxExc)
                    If IsDBNull(DR.Item(C2.Tag)) Then
                        C2.Text = ""
                    Else
                        ' The value is set through the save field before U_GetItemNameControl
                        ' runs, so the name lookup sees the new value.
                        CType(C2, GALVANIX.RALDATEC_TextBoxExc).U_SetItem(.U_SaveField, DR.Item(C2.Tag).ToString)
                        CType(C2, GALVANIX.RALDATEC_TextBoxExc).U_GetItemNameControl()
                    End If
                End With
            End If
            Return True
        End If

        ' These controls take the raw value through Text, so a number or date arrives in its
        ' default string form.
        If TypeOf C2 Is TextBox Or TypeOf C2 Is MaskedTextBox Or TypeOf C2 Is ComboBox Or TypeOf C2 Is Label Then
            If C2.Tag <> "" Then
                If IsDBNull(DR.Item(C2.Tag)) Then
                    C2.Text = ""
                Else
                    C2.Text = DR.Item(C2.Tag)
                End If
            End If
        End If

        If TypeOf C2 Is CheckBox Then
            If C2.Tag <> "" Then
                If IsDBNull(DR.Item(C2.Tag)) Then
                    CType(C2, CheckBox).CheckState = CheckState.Unchecked
                Else
                    ' A Boolean column sets Checked; any other value is treated as a CheckState
                    ' number, so 2 gives Indeterminate.
                    If DR.Item(C2.Tag).GetType.ToString.ToLower = "system.boolean" Then
                        CType(C2, CheckBox).Checked = CBool(DR.Item(C2.Tag))
                    Else
                        CType(C2, CheckBox).CheckState = DR.Item(C2.Tag)
                    End If
                End If
            End If
        End If

        If TypeOf C2 Is KryptonCheckBox Then
            If C2.Tag <> "" Then
                If IsDBNull(DR.Item(C2.Tag)) Then
                    CType(C2, KryptonCheckBox).CheckState = CheckState.Unchecked
                Else
                    If DR.Item(C2.Tag).GetType.ToString.ToLower = "system.boolean" Then
                        CType(C2, KryptonCheckBox).Checked = CBool(DR.Item(C2.Tag))
                    Else
                        ' Same rule as the standard CheckBox, with an explicit Integer conversion
                        ' before assigning the state.
                        CType(C2, KryptonCheckBox).CheckState = CType(DR.Item(C2.Tag), Integer)
                    End If
                End If
            End If
        End If

        If TypeOf C2 Is KryptonColorButton Then
            If Not C2.Tag = "" Then
                If IsDBNull(DR.Item(C2.Tag)) Then
                    ' A missing colour shows as red rather than leaving the previous colour.
                    CType(C2, KryptonColorButton).SelectedColor = Color.Red
                Else
                    ' Val parses the stored number as a packed ARGB value, so -16777216 yields
                    ' opaque black.
                    CType(C2, KryptonColorButton).SelectedColor = Color.FromArgb(Val(DR.Item(C2.Tag)))
                End If
            End If
        End If

        If TypeOf C2 Is GALVANIX.RALDATEC_PictureBox Then
            If Not C2.Tag = "" Then
                ' U_SavePath decides the column format: True means it holds a file path loaded by
                ' Load_Pic_To_Image, False means it holds raw image bytes.
                If CType(C2, GALVANIX.RALDATEC_PictureBox).U_SavePath = True Then
                    If IsDBNull(DR.Item(C2.Tag)) Then
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_PathPicture = ""
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_Picture.Image = Nothing
                    Else
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_PathPicture = DR.Item(C2.Tag)
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_Picture.Image = Load_Pic_To_Image(DR.Item(C2.Tag))
                    End If
                Else
                    If IsDBNull(DR.Item(C2.Tag)) Then
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_PathPicture = ""
                        CType(C2, GALVANIX.RALDATEC_PictureBox).U_Picture.Image = Nothing
                    Else
                        Dim Data As Object = DR.Item(C2.Tag)
                        Dim ArrImages() As Byte = CType(Data, Byte())
                        Dim ms As New System.IO.MemoryStream(ArrImages)
                        ' A stream of 10 bytes or fewer is treated as no picture instead of being
                        ' decoded.
                        If ms.Length > 10 Then
                            CType(C2, GALVANIX.RALDATEC_PictureBox).U_Picture.Image = System.Drawing.Image.FromStream(ms)
                        Else
                            CType(C2, GALVANIX.RALDATEC_PictureBox).U_Picture.Image = Nothing
                        End If
                    End If
                End If
            End If
        End If
    End Function
End Class
