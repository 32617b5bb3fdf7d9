' Collects 3D locations inside an NX session, either by interactive point construction or by
' picking existing point objects, into a list view, and writes them to nx_locations.csv in the
' temp folder. Each location can be mapped from absolute to WCS coordinates and is stored as text
' with six decimals. Toggling the WCS checkbox re-maps every existing row in place by parsing that
' text back. The form hides while NX owns the interaction and shows again afterwards. Load
' disables NX abort and FormClosed enables it again.
Imports System.IO
Imports NXOpen
Imports NXOpen.UI
Imports NXOpen.UF

Public Class pos2csv
    'class members
    Private sess As Session
    Private ufs As UFSession
    Private sm As Selection
    Private lw As ListingWindow
    Private wp As Part

    'csv formatting
    Private fmt As String
    Private pad As Integer

    Public Shared Sub Main()
        ' Application.Run runs a message loop with this form as the main form, so Main returns
        ' only after the form closes.
        Application.Run(New pos2csv())
    End Sub

    Private Sub New()
        MyBase.New()
        'assign module members
        sess = Session.GetSession
        ufs = UFSession.GetUFSession
        sm = UI.GetUI.SelectionManager
        lw = sess.ListingWindow
        wp = sess.Parts.Work
        ' Every coordinate cell uses this format, so 12.5 becomes "12.500000".
        fmt = "F6"
        pad = 12

        ' The session members are assigned before the form is built, so the Load handler and
        ' button handlers can use them.
        Me.InitializeComponent()
    End Sub
    
    Private Sub btn_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_exit.Click
        Me.Close()
    End Sub

    Private Sub btn_loc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_loc.Click
        Dim point_prompt As String = "Select a location"
        Dim coords(2) As Double
        Dim base_method As UFUi.PointBaseMethod = UFUi.PointBaseMethod.PointInferred

        ' The form is hidden and NX access is locked for a custom dialog before PointConstruct
        ' takes over the graphics window.
        Me.Visible = False
        ufs.Ui.LockUgAccess(UFConstants.UF_UI_FROM_CUSTOM)
        Dim jnk_tag As Tag
        Dim response As Integer
        ' Each time PointConstruct returns 2, one row is added and the prompt repeats; any other
        ' response ends the loop.
        Do
            ufs.Ui.PointConstruct(point_prompt, base_method, jnk_tag, coords, response)
            If response = 2 Then
                If chk_wcs.Checked = True Then
                    map2wcs(coords)
                End If
                ' Column 0 stays empty, columns 1 to 3 hold X, Y and Z, and column 4 holds the
                ' name, which is empty for constructed points; btn_write_Click and
                ' chk_wcs_CheckedChanged read the same columns.
                Dim item_str() As String = {"", coords(0).ToString(Me.fmt), _
                                            coords(1).ToString(Me.fmt), _
                                            coords(2).ToString(Me.fmt), ""}
                Dim item = New ListViewItem(item_str)
                lsv.Items.Add(item)
            End If
        Loop While response = 2
        ' Unlocking and showing the form must follow the loop, or NX stays locked and the dialog
        ' stays hidden.
        ufs.Ui.UnlockUgAccess(UFConstants.UF_UI_FROM_CUSTOM)
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Maps an absolute point to WCS coordinates, using the same array as both input and output.
    ''' </summary>
    Private Sub map2wcs(ByRef loc() As Double)
        'needs: ufs
        'uses below to return values to loc
        ufs.Csys.MapPoint(UFConstants.UF_CSYS_ROOT_COORDS, loc, UFConstants.UF_CSYS_ROOT_WCS_COORDS, loc)

    End Sub

    ''' <summary>
    ''' Does the inverse of map2wcs, mapping WCS coordinates back to absolute.
    ''' </summary>
    Private Sub map2abs(ByRef loc() As Double)
        'needs: ufs
        'uses below to return values to loc
        ufs.Csys.MapPoint(UFConstants.UF_CSYS_ROOT_WCS_COORDS, loc, UFConstants.UF_CSYS_ROOT_COORDS, loc)
    End Sub

    Private Sub pos2csv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Abort stays disabled for the form's lifetime and is enabled again in pos2csv_FormClosed.
        ufs.Abort.DisableAbort()
        'use a thread for sleep to prevent GUI from hanging
        Dim splash As New Threading.Thread(AddressOf open_splash)
        splash.Start()
        Application.DoEvents()
        Threading.Thread.Sleep(3000) 'the thread sleeps for 3 seconds
        ' Closed on its own thread first: under Mono an aborted modal loop leaves the splash open
        ' and every other form disabled.
        Dim splash_form As Form = Application.OpenForms("start_info")
        ' Invoke runs Close on the splash's own thread, which ends its ShowDialog, before that
        ' thread is aborted.
        splash_form.Invoke(New MethodInvoker(AddressOf splash_form.Close))
        splash.Abort()

        Me.Activate()
        ' Without a work part, every button that captures, writes or clears rows is disabled; only
        ' exit and about stay usable.
        If wp Is Nothing Then
            Me.lbl_nopart.Visible = True
            Me.btn_loc.Enabled = False
            Me.btn_pnts.Enabled = False
            Me.btn_write.Enabled = False
            Me.btn_clear.Enabled = False
            Media.SystemSounds.Hand.Play()
        End If

    End Sub

    Private Sub open_splash()
        'opens splash and plays wav
        Dim start_screen As New start_info
        Try
            My.Computer.Audio.Play("C:\Windows\Media\notify.wav")
        Catch ex As Exception
            'don't care
        End Try
        ' ShowDialog blocks the splash thread until pos2csv_Load closes the form through Invoke.
        start_screen.ShowDialog()
    End Sub

    Private Sub btn_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_write.Click
        'the file to write to: nx_locations.csv in the temp folder
        Dim dat_file As String = System.IO.Path.GetTempPath
        ' GetTempPath returns a path that ends with a separator, so plain concatenation forms a
        ' valid file path.
        dat_file = dat_file & "nx_locations.csv"

        'open file stream
        Dim fs As FileStream
        Try
            ' FileMode.Create overwrites an existing file; if it can't be opened, the error is
            ' shown and nothing is written.
            fs = New FileStream(dat_file, FileMode.Create, FileAccess.Write)
        Catch err As Exception
            MessageBox.Show(err.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        Dim sw As StreamWriter = New StreamWriter(fs)

        'write column headers
        sw.WriteLine("X,Y,Z,Name")

        'write out
        Dim Item As ListViewItem
        For Each Item In lsv.Items
            ' The cell text is written exactly as shown, so in WCS mode the file holds WCS values
            ' rather than absolute ones.
            sw.WriteLine(Item.SubItems(1).Text & ", " & _
                         Item.SubItems(2).Text & ", " & _
                         Item.SubItems(3).Text & ", " & _
                         Item.SubItems(4).Text)
        Next
        ' Closing the writer flushes its buffer before the stream is closed.
        sw.Close()
        fs.Close()

        'notify user
        If File.Exists(dat_file) Then
            MessageBox.Show(dat_file & " created", "Finished", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btn_clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_clear.Click
        lsv.Items.Clear()
    End Sub

    Private Sub btn_about_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_about.Click
        Dim aboutbox As New frm_about
        aboutbox.ShowDialog()
    End Sub

    Private Sub pos2csv_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Restores NX abort, which pos2csv_Load disabled.
        ufs.Abort.EnableAbort()
        If Me.Visible = False Then
            Me.Visible = True
        End If
    End Sub

    Private Sub btn_pnts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pnts.Click
        'hide dialog, flag to set to return modal
        Me.Visible = False
        Dim feature As Tag
        Dim coords(2) As Double
        ' Nothing means the selection was not accepted, so the form is shown again and no rows are
        ' added.
        Dim ret_value() As NXObject = sel_obj_multi_maskfilt()
        If ret_value Is Nothing Then
            Me.Visible = True
            Exit Sub
        End If

        ' The selection mask admits only point objects, so each selected object is treated as a
        ' Point.
        For Each pnt As Point In ret_value
            coords(0) = pnt.Coordinates.X
            coords(1) = pnt.Coordinates.Y
            coords(2) = pnt.Coordinates.Z
            Dim pt_name As String = pnt.Name

            Dim is_smart As Boolean
            ufs.So.IsSo(pnt.Tag, is_smart)

            ' For a smart point, the row takes the name of its owning feature instead of the
            ' point's own name.
            If is_smart Then
                ' get obj parent name
                ufs.Modl.AskObjectFeat(pnt.Tag, feature)
                ufs.Modl.AskFeatName(feature, pt_name)
            End If

            'convert to wcs
            If chk_wcs.Checked = True Then
                map2wcs(coords)
            End If

            Dim item_str() As String = {"", coords(0).ToString(Me.fmt), coords(1).ToString(Me.fmt), coords(2).ToString(Me.fmt), pt_name}
            Dim item = New ListViewItem(item_str)
            lsv.Items.Add(item)
        Next
        Me.Visible = True
    End Sub

    Private Function sel_obj_multi_maskfilt() As NXObject()
        Dim prompt As String = "Select Points"
        ' A single mask triple of point type limits what the user can pick.
        Dim ugsel(0) As Selection.MaskTriple
        ugsel(0).Type = UFConstants.UF_point_type
        ugsel(0).Subtype = 0
        ugsel(0).SolidBodySubtype = 0

        Dim title As String = "Selection of Points"
        Dim scope As Selection.SelectionScope = Selection.SelectionScope.UseDefault
        ' ClearAndEnableSpecific clears the current mask and enables only the triples in ugsel.
        Dim action As Selection.SelectionAction = Selection.SelectionAction.ClearAndEnableSpecific
        Dim include_features As Boolean = False
        Dim keep_highlighting As Boolean = False
        ' SelectObjects fills this empty array with the objects the user picks.
        Dim ret_value(-1) As NXObject
        Dim resp As Selection.Response

        resp = sm.SelectObjects(prompt, _
                                title, _
                                scope, _
                                action, _
                                include_features, _
                                keep_highlighting, _
                                ugsel, _
                                ret_value)
        ' Only a response above Cancel returns the selection. Otherwise the result is Nothing and the
        ' caller shows the form again.
        If resp > Selection.Response.Cancel Then
            Return ret_value
        End If
        Return Nothing
    End Function

    Private Sub chk_wcs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_wcs.CheckedChanged
        Dim coords(2) As Double
        Dim Item As ListViewItem
        For Each Item In lsv.Items
            ' Cell text is converted back to Double. Because the text holds only six decimals,
            ' toggling WCS repeatedly can shift values in the last digit.
            coords(0) = Item.SubItems(1).Text
            coords(1) = Item.SubItems(2).Text
            coords(2) = Item.SubItems(3).Text
            ' The checkbox already holds its new state, so checking it maps rows to WCS and
            ' unchecking maps them back to absolute.
            If chk_wcs.Checked = True Then
                map2wcs(coords)
            Else
                map2abs(coords)
            End If
            Item.SubItems(1).Text = coords(0).ToString(Me.fmt)
            Item.SubItems(2).Text = coords(1).ToString(Me.fmt)
            Item.SubItems(3).Text = coords(2).ToString(Me.fmt)
        Next
    End Sub
End Class

Module pos2csv_mod
    Public Function GetUnloadOption(ByVal dummy As String) As Integer
        ' NX unloads this library as soon as Main returns.
        Return NXOpen.Session.LibraryUnloadOption.Immediately
    End Function
End Module
