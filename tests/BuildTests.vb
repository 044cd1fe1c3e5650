Imports System.Reflection

' Every form and user control of both parts builds itself, and My.Resources of both parts gives a
' value for every name it declares.
Public Class BuildTests

    ' Forms whose constructor reads the database (Frm_Print creates T_GRID_SETTING when missing).
    Private Shared ReadOnly NeedSql As String() = {"GALVANIX.Frm_Print"}

    <Fact>
    Public Sub Every_form_and_control_with_a_parameterless_constructor_builds_itself()
        Dim failed As New List(Of String), built As New List(Of String)
        Dim parts = {GetType(Common.CLS_Main).Assembly, GetType(GALVANIX.RALDATEC_TextBox).Assembly}
        Dim types = parts.SelectMany(Function(a) a.GetTypes()).Where(Function(t) GetType(Control).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso Not t.IsNestedPrivate).
            OrderBy(Function(t) NeedSql.Contains(t.FullName)).ToList()
        Using m As New Dialogs
            For Each t In types
                ' A constructor whose parameters are all optional is parameterless to its callers (New Frm_Find()).
                Dim ctor = t.GetConstructors().FirstOrDefault(Function(c) c.GetParameters().All(Function(p) p.IsOptional))
                If ctor Is Nothing Then Continue For
                If NeedSql.Contains(t.FullName) AndAlso Not built.Any(Function(b) NeedSql.Contains(b)) Then Db.Connect()
                m.Seen.Clear()
                Try
                    Using c = CType(ctor.Invoke(ctor.GetParameters().Select(Function(p) p.DefaultValue).ToArray()), Control)
                        built.Add(t.FullName)
                    End Using
                Catch ex As Exception
                    failed.Add(t.FullName & ": " & ex.ToString())
                End Try
                Application.DoEvents()
                If m.Seen.Count > 0 Then failed.Add(t.FullName & " showed " & String.Join(", ", m.Seen))
            Next
        End Using
        Assert.True(failed.Count = 0, String.Join(vbLf & vbLf, failed))
        ' The forms the program opens most, from both parts, are among them.
        Assert.Subset(built.ToHashSet(), New HashSet(Of String)({"Common.Frm_GetRamz", "Common.Frm_Find", "Common.Frm_Lock", "GALVANIX.MyDataGrid", "GALVANIX.RALDATEC_PictureBox", "GALVANIX.Frm_Print"}))
    End Sub

    <Fact>
    Public Sub My_Resources_of_both_parts_give_every_declared_name()
        Dim empty As New List(Of String)
        For Each asm In {GetType(Common.CLS_Main).Assembly, GetType(GALVANIX.RALDATEC_TextBox).Assembly}
            Dim t = asm.GetType(asm.GetName().Name & ".My.Resources.Resources", True)
            For Each p In t.GetProperties(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).Where(Function(x) x.Name <> "ResourceManager" AndAlso x.Name <> "Culture")
                Dim v = p.GetValue(Nothing)
                Dim ok = If(TypeOf v Is String, CStr(v) <> "", If(TypeOf v Is Byte(), CType(v, Byte()).Length > 0, If(TypeOf v Is Image, CType(v, Image).Width > 0, TypeOf v Is Icon)))
                If Not ok Then empty.Add(t.FullName & "." & p.Name)
            Next
        Next
        Assert.Empty(empty)
    End Sub

End Class
