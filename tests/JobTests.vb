Imports System.IO
Imports NUnit.Framework
Imports NXOpen

' Each test runs pos2csv as the host does and works its windows from a timer: a step gets the
' topmost visible window and returns False to wait for the next tick.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class JobTests
    ''' <summary>
    ''' Climbs from the test output folder to the repository's stubs folder, so the test project has
    ''' to sit four folder levels below the repository root.
    ''' </summary>
    Private Shared ReadOnly SamplePart As String = Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "..", "stubs", "sample_part.txt")
    Private Shared ReadOnly CsvFile As String = Path.GetTempPath() & "nx_locations.csv"

    Private Sub Run(partFile As String, ParamArray steps() As Func(Of Form, Boolean))
        ' PointConstruct parses the typed coordinates with the current culture, so fixing it here
        ' makes an answer like "1.5" read the same on every machine.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        ' With Nothing, the run has no work part, which is the case the no-part test checks.
        Session.GetSession.Parts.Work = If(partFile Is Nothing, Nothing, Part.Open(partFile))
        Dim index = 0
        Dim answered As New List(Of Form)
        ' One deadline covers the whole run, so a step whose window never shows up ends Main with
        ' a TimeoutException that names that step's index.
        Dim deadline = Now.AddSeconds(20)
        ' the first tick comes after the 3 seconds that Load waits for the splash
        Dim timer As New Timer With {.Interval = 3000}
        AddHandler timer.Tick,
            Sub()
                ' Only the first tick waits for the splash; after that the timer polls every 100
                ' ms.
                timer.Interval = 100
                If Now > deadline Then Throw New TimeoutException("step " & index & " never ran")
                ' Takes the most recently opened visible form, skipping dialogs that were already
                ' answered but stay visible until their queued button click runs.
                Dim top = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible AndAlso Not answered.Contains(f))
                ' Ticks that come after the last step, or before any window shows, do nothing
                ' while Main finishes.
                If top Is Nothing OrElse index = steps.Length Then Return
                Dim current = index
                index += 1
                ' The index moves on before the step runs and is put back when the step returns
                ' False, so that same step is tried again on the next tick.
                If Not steps(current)(top) Then
                    index = current
                ElseIf top.Name <> "pos2csv" Then
                    ' A dialog is answered only once, so the next step cannot get a dialog that is
                    ' still closing; the main window stays available for later steps.
                    answered.Add(top)
                End If
            End Sub
        timer.Start()
        ' a failed step ends Main with its exception
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        Try
            ' Main returns only when the program ends, for example after btn_exit, and the timer
            ' has to drive every window until then.
            pos2csv.pos2csv.Main()
        Finally
            ' Stops the ticks so they cannot reach the next test's forms.
            timer.Dispose()
        End Try
        ' Fails the test when the program ended before every step had run.
        Assert.That(index, [Is].EqualTo(steps.Length), "steps left when the program ended")
    End Sub

    ' a step on the main window
    Private Function OnMain(check As Action(Of Form)) As Func(Of Form, Boolean)
        Return OnWindow(False, check)
    End Function

    ' a step on a dialog
    Private Function OnDialog(check As Action(Of Form)) As Func(Of Form, Boolean)
        Return OnWindow(True, check)
    End Function

    Private Function OnWindow(dialog As Boolean, check As Action(Of Form)) As Func(Of Form, Boolean)
        Return Function(f)
                   ' For example, a dialog step that sees the main window while the input box is
                   ' still opening returns False and waits.
                   If (f.Name <> "pos2csv") <> dialog Then Return False
                   check(f)
                   Return True
               End Function
    End Function

    Private Function Click(name As String) As Func(Of Form, Boolean)
        Return OnMain(Sub(f) Press(f, name))
    End Function

    ' types the answer into the input box and presses OK, or presses Cancel for Nothing
    Private Function Answer(text As String) As Func(Of Form, Boolean)
        Return OnDialog(Sub(f)
                          If text Is Nothing Then
                              Press(f, "Cancel")
                          Else
                              ' Single throws unless the dialog has exactly one text box.
                              f.Controls.OfType(Of TextBox).Single().Text = text
                              Press(f, "OK")
                          End If
                      End Sub)
    End Function

    ' clicks a button once the step is over, since the click may open a modal dialog
    Private Shared Sub Press(f As Form, nameOrText As String)
        ' Matches either the control name, such as btn_exit, or its caption, such as OK or Cancel;
        ' the cast fails if the first match is not a button.
        Dim button = DirectCast(f.Controls.Cast(Of Control).First(Function(c) c.Name = nameOrText OrElse c.Text = nameOrText), Button)
        f.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
    End Sub

    Private Shared Function Rows(f As Form) As String()
        ' Skip(1) drops each item's own text, so a row reads X Y Z Name with single spaces and
        ' ends in a space when the name is empty.
        Return DirectCast(f.Controls("lsv"), ListView).Items.Cast(Of ListViewItem).Select(
            Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(1).Select(Function(s) s.Text))).ToArray()
    End Function

    <Test>
    Public Sub Start_WithPart_OpensTheWindowWithEveryButtonUsable()
        Run(SamplePart,
            OnMain(Sub(f)
                     Assert.That(f.Text, [Is].EqualTo("Write Locations to File"))
                     ' Only one visible form is left, so the splash must be gone by the time the
                     ' main window is checked.
                     Assert.That(Application.OpenForms.Cast(Of Form).Where(Function(o) o.Visible).Single(), [Is].SameAs(f), "the splash is closed")
                     Assert.That(f.Enabled AndAlso f.Controls.OfType(Of Button).All(Function(b) b.Enabled), "every button works")
                     Assert.That(f.Controls("lbl_nopart").Visible, [Is].False)
                 End Sub),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub Start_WithoutPart_ShowsNoPartAndLeavesOnlyAboutAndExit()
        Run(Nothing,
            OnMain(Sub(f)
                     Assert.That(f.Controls("lbl_nopart").Visible)
                     Assert.That(f.Controls.OfType(Of Button).Where(Function(b) b.Enabled).Select(Function(b) b.Name),
                                 [Is].EquivalentTo({"btn_about", "btn_exit"}))
                 End Sub),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub About_ShowsTitleAndVersionUntilOk()
        Run(SamplePart,
            Click("btn_about"),
            OnDialog(Sub(f)
                       Assert.That(f.Name, [Is].EqualTo("frm_about"))
                       ' The title and version come from the pos2csv assembly's attributes, not
                       ' from the test runner's assembly.
                       Assert.That(f.Controls("lbl_title").Text, Does.Contain("pos2csv").And.Contain("Version 1.0.0.0"))
                       Press(f, "OK")
                   End Sub),
            OnMain(Sub(f) Assert.That(Application.OpenForms("frm_about"), [Is].Null)),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub Exit_EndsMainAndTheHostGetsUnloadImmediately()
        Run(SamplePart, Click("btn_exit"))
        ' Calls GetUnloadOption the way Host does, with one empty string argument.
        Dim unloadOption = GetType(pos2csv.pos2csv).Assembly.GetType("pos2csv.pos2csv_mod").GetMethod("GetUnloadOption").Invoke(Nothing, {""})
        Assert.That(CType(unloadOption, Session.LibraryUnloadOption), [Is].EqualTo(Session.LibraryUnloadOption.Immediately))
    End Sub

    <Test>
    Public Sub Locations_AddsEachPointMappedToWcsUntilCancel()
        Run(SamplePart,
            OnMain(Sub(f) DirectCast(f.Controls("chk_wcs"), CheckBox).Checked = True),
            Click("btn_loc"), Answer("1 2 3"), Answer("7 8 9"), Answer(Nothing),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].EqualTo({"-18.000000 9.000000 3.000000 ", "-12.000000 3.000000 9.000000 "}))),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub Points_AddsChosenPointsWithTheirOwnOrFeatureName()
        ' The numbers pick the first and third offered points; the third row is expected to show
        ' the name POINT(3) instead of a point name of its own.
        Run(SamplePart,
            Click("btn_pnts"), Answer("1 3"),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].EqualTo({"1.000000 2.000000 3.000000 P1", "7.000000 8.000000 9.000000 POINT(3)"}))),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub Points_Cancel_BringsTheWindowBackWithNothingAdded()
        Run(SamplePart,
            Click("btn_pnts"), Answer(Nothing),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].Empty)),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub WcsToggle_RewritesRowsToWcsAndBack()
        ' Each toggle of the check box is a step of its own, so its effect on the rows is checked
        ' on a later tick.
        Run(SamplePart,
            Click("btn_pnts"), Answer("1"),
            OnMain(Sub(f) DirectCast(f.Controls("chk_wcs"), CheckBox).Checked = True),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].EqualTo({"-18.000000 9.000000 3.000000 P1"}))),
            OnMain(Sub(f) DirectCast(f.Controls("chk_wcs"), CheckBox).Checked = False),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].EqualTo({"1.000000 2.000000 3.000000 P1"}))),
            Click("btn_exit"))
    End Sub

    <Test>
    Public Sub Write_WritesTheCsvAndSaysCreated()
        Run(SamplePart,
            Click("btn_loc"), Answer("1 2 3"), Answer(Nothing),
            Click("btn_write"),
            OnDialog(Sub(f)
                       Assert.That(f.Text, [Is].EqualTo("Finished"))
                       Press(f, "OK")
                   End Sub),
            Click("btn_exit"))
        ' A typed location has no name, so the row ends in a comma and a space.
        Assert.That(File.ReadAllLines(CsvFile), [Is].EqualTo({"X,Y,Z,Name", "1.000000, 2.000000, 3.000000, "}))
    End Sub

    <Test>
    Public Sub Write_WhenTheFileCantBeCreated_ShowsTheErrorAndGoesOn()
        ' a folder in the file's place
        File.Delete(CsvFile)
        ' A folder at the csv path makes creating the file fail; the earlier delete removes any
        ' file left there, which would otherwise block creating the folder.
        Directory.CreateDirectory(CsvFile)
        Try
            Run(SamplePart,
                Click("btn_write"),
                OnDialog(Sub(f)
                           Assert.That(f.Text, [Is].EqualTo("Error"))
                           Press(f, "OK")
                       End Sub),
                Click("btn_exit"))
        Finally
            ' Removes the folder so that later tests can write the csv file again.
            Directory.Delete(CsvFile)
        End Try
    End Sub

    <Test>
    Public Sub Clear_EmptiesTheList()
        ' Adds one row first, so the check shows that clear really emptied the list.
        Run(SamplePart,
            Click("btn_loc"), Answer("1 2 3"), Answer(Nothing),
            Click("btn_clear"),
            OnMain(Sub(f) Assert.That(Rows(f), [Is].Empty)),
            Click("btn_exit"))
    End Sub
End Class
