' Keyboard helper for grids bound through a BindingSource: it turns arrow and page keys into
' record moves on the source.
Imports System.Drawing.Rectangle
Imports System.Drawing.Bitmap
Imports System.Drawing.Color
Imports System.Windows.Forms.DataGridView
Imports ComponentFactory.Krypton.Navigator
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Docking
Imports System.Net.Mime.MediaTypeNames
Imports ComponentFactory.Krypton.Toolkit.KryptonColorTable

Imports System
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Drawing.Graphics
Imports System.Drawing.Font

Module M_DGV
    ''' <summary>
    ''' Down and Up move one record. PageDown and PageUp repeat the move PAGE_NUMBER times, 10 by
    ''' default, and a value below 1 moves nothing. Any other key leaves the position alone but
    ''' still returns True. False is returned only when a move raises an exception, such as a
    ''' Nothing BindingSource.
    ''' </summary>
    Public Function Set_Key_In_DataGrid(ByVal Key As System.Windows.Forms.KeyEventArgs, ByVal Binding_Source As BindingSource, Optional ByVal PAGE_NUMBER As Integer = 10) As Boolean
        Try


            Select Case Key.KeyCode
                Case Is = Keys.Down
                    Binding_Source.MoveNext()
                Case Is = Keys.Up
                    Binding_Source.MovePrevious()
                Case Is = Keys.PageDown
                    For i As Integer = 1 To PAGE_NUMBER
                        Binding_Source.MoveNext()
                    Next

                Case Is = Keys.PageUp
                    For i As Integer = 1 To PAGE_NUMBER
                        Binding_Source.MovePrevious()
                    Next

            End Select

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
