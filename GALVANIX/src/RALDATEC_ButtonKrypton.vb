''' <summary>
''' Applies the icon chosen through U_Icon_24_24 or U_Icon_32_32 to Values.Image, using the same
''' table of enum values and resources as RALDATEC_Button. Each property setter stores its value and
''' re-runs the matching Set_Icon method. Set_Icon_32 gives way to any 24-pixel icon other than
''' None. U_Password and Chek_Pass are kept alongside, but neither icon path consults them.
''' </summary>
Public Class RALDATEC_ButtonKrypton

    Dim _Icon_24 As Noe_Icon_24
    Dim _Icon_32 As Noe_Icon_32

#Region "KRYPTON"
    Dim _Icon_24_last As Noe_Icon_24
    ''' <summary>
    ''' Unlike RALDATEC_Button.Set_Icon_24, this applies the icon without checking U_Password.
    ''' </summary>
    Private Sub Set_Icon_24()
        ' An unlisted value leaves Values.Image as it is. Entries read with ToBitmap are converted
        ' to a bitmap first, and the others are assigned directly.
        Select Case U_Icon_24_24
            Case Noe_Icon_24.Chek_2
            Values.Image = My.Resources.chek.ToBitmap
            Case Noe_Icon_24.Chek
                    Values.Image = My.Resources.clean1
            Case Noe_Icon_24.Close_2
                    Values.Image = My.Resources.back2

                Case Noe_Icon_24.Close
                    Values.Image = My.Resources.close_2.ToBitmap

                Case Noe_Icon_24.Delete_2
                    Values.Image = My.Resources.delete_2.ToBitmap

                Case Noe_Icon_24.Delete_3
                    Values.Image = My.Resources.delete1
                Case Noe_Icon_24.Delete
                    Values.Image = My.Resources.delete.ToBitmap
                Case Noe_Icon_24.Edit_2
                    Values.Image = My.Resources.edit1
                Case Noe_Icon_24.Edit
                    Values.Image = My.Resources.Edit.ToBitmap
                Case Noe_Icon_24.None, Noe_Icon_24.Sign, Noe_Icon_24.Ok_24, Noe_Icon_24.na, Noe_Icon_24.Icon_24, Noe_Icon_24.dartmouth_university_003_Logo_24_24, Noe_Icon_24.Misc_01__Logo_24_24, Noe_Icon_24.Sign_Ok_24_24
                    ' No resource fits these names by name, so they show no image.
                    Values.Image = Nothing
                ' All three Exit values share the _exit resource, which Set_Icon_32 also uses for
                ' TurnOff.
                Case Noe_Icon_24.Exit, Noe_Icon_24.Exit_2, Noe_Icon_24.Exit_24
                    Values.Image = My.Resources._exit
                Case Noe_Icon_24.Print_2
                    Values.Image = My.Resources.printer1
                Case Noe_Icon_24.Print
                    Values.Image = My.Resources.printer.ToBitmap
                Case Noe_Icon_24.Refresh
                    Values.Image = My.Resources.refresh.ToBitmap
                Case Noe_Icon_24.Save_2
                    Values.Image = My.Resources.save.ToBitmap

                Case Noe_Icon_24.Save
                    Values.Image = My.Resources.save1
                Case Noe_Icon_24.User_2
                    Values.Image = My.Resources.user1

                Case Noe_Icon_24.User_3
                    Values.Image = My.Resources.uses
            Case Noe_Icon_24.User
                    Values.Image = My.Resources.user.ToBitmap
            Case Noe_Icon_24._Plus
                Values.Image = My.Resources.__1
            Case Noe_Icon_24._Native
                Values.Image = My.Resources.__
            Case Noe_Icon_24.Zoom_Out
                Values.Image = My.Resources.zoom_1
            Case Noe_Icon_24.Zoon_In
                Values.Image = My.Resources.zoom_
            Case Noe_Icon_24.Alert
                    Values.Image = My.Resources.alert
                Case Noe_Icon_24.Alert_2
                    Values.Image = My.Resources.alarm
                Case Noe_Icon_24.BackWard
                    Values.Image = My.Resources.backward
                Case Noe_Icon_24.Forward
                    Values.Image = My.Resources.forward
                Case Noe_Icon_24.Web
                    Values.Image = My.Resources.web
                Case Noe_Icon_24.Find
                    Values.Image = My.Resources.binoculars
                Case Noe_Icon_24.Help
                    Values.Image = My.Resources.help
                Case Noe_Icon_24.Help_2
                    Values.Image = My.Resources.support
                ' Info and Info_2 show the same picture, and so do Config and Config_2 below.
                Case Noe_Icon_24.Info
                    Values.Image = My.Resources.info
                Case Noe_Icon_24.Info_2
                    Values.Image = My.Resources.info
                Case Noe_Icon_24.Config
                    Values.Image = My.Resources.config
                Case Noe_Icon_24.Config_2
                    Values.Image = My.Resources.config
                Case Noe_Icon_24.Up
                    Values.Image = My.Resources.up4
                Case Noe_Icon_24.Down
                    Values.Image = My.Resources.down3
                Case Noe_Icon_24.Connect
                    Values.Image = My.Resources.connect
                Case Noe_Icon_24.DataBase
                    Values.Image = My.Resources.database
                Case Noe_Icon_24.Static_1
                    Values.Image = My.Resources.statics
                Case Noe_Icon_24.Static_3
                    Values.Image = My.Resources.statics_1
                Case Noe_Icon_24.Static_2
                    Values.Image = My.Resources.statics_2
        End Select
    End Sub
    Private Sub Set_Icon_32()
        ' The 24-pixel icon takes precedence, so a 32-pixel choice is applied only while
        ' U_Icon_24_24 is None. Setting the 24 icon back to None clears Values.Image but does not
        ' bring back the 32 icon until U_Icon_32_32 is assigned again.
        If U_Icon_24_24 <> Noe_Icon_24.None Then Exit Sub
        Select Case U_Icon_32_32
            Case Noe_Icon_32.None, Noe_Icon_32.Gif, Noe_Icon_32.New_32, Noe_Icon_32.na, Noe_Icon_32.dartmouth_university_003_Logo_32_32
                    ' No resource fits Gif, New_32, na or the logo by name, so they show no image.
                    Values.Image = Nothing
            Case Noe_Icon_32.Add
                    Values.Image = My.Resources.add
                Case Noe_Icon_32.Chek
                        Values.Image = My.Resources.clean
                Case Noe_Icon_32.Logoff
                        Values.Image = My.Resources.logof
                Case Noe_Icon_32.TurnOff
                        Values.Image = My.Resources._exit
        End Select
    End Sub
    ''' <summary>
    ''' Assigning a value re-applies the icon at once, and assigning None clears Values.Image.
    ''' </summary>
    Public Property U_Icon_24_24() As Noe_Icon_24
        Get
            Return _Icon_24
        End Get
        Set(ByVal Value As Noe_Icon_24)
            _Icon_24 = Value
            Set_Icon_24()
        End Set
    End Property
    ''' <summary>
    ''' The choice is stored even when a 24-pixel icon blocks it, so it takes effect on a later
    ''' assignment once U_Icon_24_24 is None.
    ''' </summary>
    Public Property U_Icon_32_32() As Noe_Icon_32
        Get
            Return _Icon_32
        End Get
        Set(ByVal Value As Noe_Icon_32)
            _Icon_32 = Value
            Set_Icon_32()
        End Set
    End Property
#End Region

    Dim Pass As String
    ''' <summary>
    ''' Returns True only when Pas equals one fixed string. The icon setters in this class do not
    ''' call it.
    ''' </summary>
    Private Function Chek_Pass(ByVal Pas As String) As Boolean
        If Pas <> "RALDATEC123456RALDATEC" Then Return False
        Return True
    End Function
    ''' <summary>
    ''' The value is only stored, and assigning it re-applies nothing.
    ''' </summary>
    Public Property U_Password() As String
        Get
            Return Pass
        End Get
        Set(ByVal Value As String)
            Pass = Value
        End Set
    End Property
End Class
