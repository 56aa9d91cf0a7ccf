<Assembly: CollectionBehavior(DisableTestParallelization:=True, MaxParallelThreads:=1)>

Public Class AppTests

    <Fact>
    Public Sub StartShowsSettingsAndClosingTheWindowEndsTheProgram()
        Dim shown As Object = Nothing
        Dim icon As Drawing.Icon = Nothing
        ' Runs on every idle tick, but the shown check makes it act only once: it records the
        ' grid's object and the form icon, then closes the form so Run can return.
        Dim closeMainForm As EventHandler =
            Sub()
                Dim form As MainForm = TryCast(Windows.Forms.Application.OpenForms(0), MainForm)
                If form Is Nothing OrElse shown IsNot Nothing Then Return
                shown = form.PropertyGrid1.SelectedObject
                icon = form.Icon
                form.Close()
            End Sub
        AddHandler Windows.Forms.Application.Idle, closeMainForm
        Try
            My.Application.Run(New String() {})
        Finally
            ' Removing the handler in Finally keeps it from firing during later tests, even if Run
            ' throws.
            RemoveHandler Windows.Forms.Application.Idle, closeMainForm
        End Try
        Assert.Same(My.Settings, shown)
        Assert.NotNull(icon)
    End Sub

    <Fact>
    Public Sub ShutdownSavesChangedSettings()
        My.Settings.DefaultInstDir = "saved on exit"
        ' OnShutdown is protected, so reflection triggers the exit path without starting the
        ' application.
        GetType(WindowsFormsApplicationBase).GetMethod("OnShutdown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(My.Application, Nothing)
        ' A fresh settings instance reads from storage, so this passes only if the value was
        ' actually written.
        Assert.Equal("saved on exit", New My.MySettings().DefaultInstDir)
    End Sub

    <Fact>
    Public Sub EachResourceReturnsItsDeclaredType()
        Dim entries = GetType(My.Resources.Resources).GetProperties(BindingFlags.Static Or BindingFlags.NonPublic).Where(Function(p) p.PropertyType IsNot GetType(Resources.ResourceManager) AndAlso p.PropertyType IsNot GetType(Globalization.CultureInfo)).ToList()
        ' Helper properties are filtered out, so adding or removing any resource changes this
        ' count.
        Assert.Equal(24, entries.Count)
        For Each entry In entries
            Assert.IsType(entry.PropertyType, entry.GetValue(Nothing))
        Next
    End Sub
End Class
