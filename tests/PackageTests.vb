''' <summary>
''' J24: the Browser TV / DMS package (Button17 > Form6; Tools > DMS Packer; multiple-list mode).
''' </summary>
Public Class PackageTests

    Private Shared ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "onet-package-tests")

    ''' <summary>The channel list of "Das Erste" (DVB-S2) and "ZDF" (DVB-S) from source 1, as both writers give it.</summary>
    Private Shared ReadOnly SatelliteList As String = String.Concat(
        {"""CATEGORY"",""TITLE"",""SYSTEM"",""FREQ"",""SR"",""POL"",""RADIO"",""ENC"",""PIDS"",""TRACKS""",
         """1"",""Das Erste"",""dvbs2"",11494,22000,""h"",0,0,""P5100:5101:5104:5102:5101"",""A5102""",
         """2"",""ZDF"",""dvbs"",11953,27500,""h"",0,0,""P100:110:130:110:110"",""A110"""}.Select(Function(l) l & Environment.NewLine))

    Private Shared Function StartWithSatellite() As WindowsApplication1.Form_Main
        If IO.Directory.Exists(Folder) Then IO.Directory.Delete(Folder, True)
        IO.Directory.CreateDirectory(Folder)
        Dim main = UI.StartProgram()
        UI.Do(Sub() main.ComboBox1.SelectedItem = "Satellit 19.2E")
        Return main
    End Function

    ''' <summary>Selects the named rows of ListView1 and moves them to the output list (Button8).</summary>
    Private Shared Sub AddChannels(ByVal main As WindowsApplication1.Form_Main, ByVal ParamArray names() As String)
        UI.Do(Sub()
                  For Each item As ListViewItem In main.ListView1.Items
                      item.Selected = names.Contains(item.Text)
                  Next
                  main.Button8.PerformClick()
              End Sub)
    End Sub

    ''' <summary>Multiple-list mode with "Liste A" (Das Erste) and, selected, "Liste B" (ZDF, Bayern 3), named through Dialog7.</summary>
    Private Shared Function StartWithTwoLists() As WindowsApplication1.Form_Main
        Dim main = StartWithSatellite()
        UI.Answers.Enqueue(Named("Liste A"))
        UI.Do(Sub() main.CheckBox7.Checked = True)
        AddChannels(main, "Das Erste")
        UI.Answers.Enqueue(Named("Liste B"))
        UI.Do(Sub() main.Button24.PerformClick())
        AddChannels(main, "ZDF", "Bayern 3")
        Return main
    End Function

    ''' <summary>Answers a Dialog7 with the list name.</summary>
    Private Shared Function Named(ByVal name As String) As Func(Of Form, DialogResult)
        Return Function(f)
                   CType(f, WindowsApplication1.Dialog7).TextBox1.Text = name
                   Return DialogResult.OK
               End Function
    End Function

    ''' <summary>
    ''' Answers Form6: once it holds rows (at once when the current list filled it, after the
    ''' questions about saved lists otherwise), gives the first row a new name if asked and presses
    ''' its Button1 "Package erzeugen".
    ''' </summary>
    Private Shared Function PackWhenFilled(Optional ByVal rename As String = Nothing) As Func(Of Form, DialogResult)
        Return Function(f)
                   Dim packer = CType(f, WindowsApplication1.Form6)
                   Dim wait As New System.Windows.Forms.Timer With {.Interval = 100}
                   Dim ticks As Integer = 0
                   AddHandler wait.Tick, Sub()
                                             ticks += 1
                                             If packer.ListView1.Items.Count = 0 And ticks < 100 Then Exit Sub
                                             wait.Stop()
                                             ' Without rows after ten seconds, the form is closed and the test fails on what is missing.
                                             If ticks >= 100 Then packer.Close() : Exit Sub
                                             If rename IsNot Nothing Then
                                                 packer.ListView1.Items(0).Selected = True
                                                 packer.TextBox1.Text = rename
                                             End If
                                             packer.Button1.PerformClick()
                                             ' A dismissed delivery choice leaves the packer open.
                                             If packer.Visible Then packer.Close()
                                         End Sub
                   wait.Start()
                   Return DialogResult.None
               End Function
    End Function

    ''' <summary>Answers a dialog of the program by pressing its named button, as the user does.</summary>
    Private Shared Function Press(Of T As Form)(ByVal button As String) As Func(Of Form, DialogResult)
        Return Function(f)
                   CType(DirectCast(f, T).Controls.Find(button, True)(0), Button).PerformClick()
                   Return DialogResult.None
               End Function
    End Function

    ''' <summary>
    ''' Button17, with Form6 packing at once, the named delivery button of Dialog5 pressed, the file
    ''' dialog (if any) given the path and the next windows the answers.
    ''' </summary>
    Private Shared Sub PackCurrentList(ByVal main As WindowsApplication1.Form_Main, ByVal delivery As String, ByVal path As String, ByVal ParamArray thenAnswers() As DialogResult)
        UI.Answers.Enqueue(PackWhenFilled())
        UI.Answers.Enqueue(Press(Of WindowsApplication1.Dialog5)(delivery))
        If path IsNot Nothing Then UI.Answers.Enqueue(UI.PickFile(path))
        UI.Answer(thenAnswers)
        UI.Do(Sub() main.Button17.PerformClick())
    End Sub

    Private Shared Function ReadZip(ByVal path As String) As Dictionary(Of String, String)
        Dim entries As New Dictionary(Of String, String)
        Using zip = Ionic.Zip.ZipFile.Read(path)
            For Each entry In zip.Entries
                Using reader As New IO.StreamReader(entry.OpenReader())
                    entries(entry.FileName) = reader.ReadToEnd()
                End Using
            Next
        End Using
        Return entries
    End Function

    ''' <summary>
    ''' Button17 with the three deliveries of Dialog5: "ablegen" saves the ZIP, "laden und ablegen"
    ''' loads and saves it, "direkt laden" loads dmspackage.zip from beside the program. The list sits under its source and the
    ''' name of its transponder list; DVB-S and DVB-S2 rows of one source make one list.
    ''' </summary>
    <Theory>
    <InlineData("Create", True, False)>
    <InlineData("Create_and_Load", True, True)>
    <InlineData("Load", False, True)>
    Public Sub Browser_TV_list_is_packed_for_each_delivery(ByVal delivery As String, ByVal saved As Boolean, ByVal loaded As Boolean)
        Dim main = StartWithSatellite()
        AddChannels(main, "Das Erste", "ZDF")
        Dim zipPath = IO.Path.Combine(Folder, "package.zip")
        Dim uploads = IO.Path.Combine(UI.StubFolder, "receiver", "upload")
        If IO.Directory.Exists(uploads) Then IO.Directory.Delete(uploads, True)
        PackCurrentList(main, delivery, If(saved, zipPath, Nothing), If(loaded, {DialogResult.OK}, {}))

        Assert.Equal(saved, IO.File.Exists(zipPath))
        Dim uploaded = IO.Path.Combine(uploads, If(saved, "package.zip", "dmspackage.zip"))
        Assert.Equal(loaded, IO.File.Exists(uploaded))
        If loaded Then Assert.Contains(UI.Seen, Function(s) s.StartsWith("Upload: Die Datei wurde zur Octopus NET übertragen"))
        Dim entries = ReadZip(If(saved, zipPath, uploaded))
        Assert.Equal("1/Satellit 19.2E.csv", entries.Keys.Single())
        Assert.Equal(SatelliteList, entries("1/Satellit 19.2E.csv"))
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "tmp")))
    End Sub

    ''' <summary>Dialog5's fourth choice ("Channel Datei erzeugen") saves the current list as a single channel list.</summary>
    <Fact>
    Public Sub Fourth_choice_saves_the_single_channel_list()
        Dim main = StartWithSatellite()
        AddChannels(main, "Das Erste", "ZDF")
        Dim listPath = IO.Path.Combine(Folder, "ChannelList.csv")
        PackCurrentList(main, "Button1", listPath)

        Assert.Equal(SatelliteList, IO.File.ReadAllText(listPath))
        Assert.Empty(IO.Directory.GetFiles(Folder, "*.zip"))
    End Sub

    ''' <summary>Multiple-list mode: two lists named through Dialog7 are both in the one package.</summary>
    <Fact>
    Public Sub Two_named_lists_are_in_one_package()
        Dim main = StartWithTwoLists()
        Dim zipPath = IO.Path.Combine(Folder, "lists.zip")
        PackCurrentList(main, "Create", zipPath)

        Dim entries = ReadZip(zipPath)
        Assert.Equal({"1/Liste A.csv", "1/Liste B.csv"}, entries.Keys.OrderBy(Function(k) k))
        Assert.Contains("""Das Erste""", entries("1/Liste A.csv"))
        Assert.DoesNotContain("""ZDF""", entries("1/Liste A.csv"))
        Assert.Contains("""ZDF""", entries("1/Liste B.csv"))
        Assert.Contains("""Bayern 3""", entries("1/Liste B.csv"))
        UI.Answer(DialogResult.Yes)
        UI.Do(Sub() main.CheckBox7.Checked = False)
    End Sub

    ''' <summary>A list opened from a file (and again from the recent files) is named by the file's name alone.</summary>
    <Fact>
    Public Sub Opened_list_is_named_by_its_file_name()
        Dim main = StartWithSatellite()
        Dim listPath = IO.Path.Combine(Folder, "meine_liste.csv")
        UI.WriteTransponderList(listPath, {"Alpha HD|1|11494|h|22000|5102|5101|5100|5101|5104|10301|1019|0|1|1|0"})
        UI.Answers.Enqueue(UI.PickFile(listPath))
        For Each menu In {main.ÖffneTransponderlisteAusDateiToolStripMenuItem, main.LastOpenDocument1ToolStripMenuItem}
            UI.Do(Sub() menu.PerformClick())
            UI.Do(Sub() Assert.Equal("1 - meine_liste", main.ListView1.Items(0).SubItems(2).Text))
        Next
        AddChannels(main, "Alpha HD")
        Dim zipPath = IO.Path.Combine(Folder, "opened.zip")
        PackCurrentList(main, "Create", zipPath)

        Assert.Equal({"1/meine_liste.csv"}, ReadZip(zipPath).Keys)
    End Sub

    ''' <summary>Button23 deletes the selected list of the multiple-list set and loads the first remaining one.</summary>
    <Fact>
    Public Sub Deleting_a_list_loads_the_remaining_one()
        Dim main = StartWithTwoLists()
        UI.Do(Sub() main.Button23.PerformClick())

        Dim tmp = IO.Path.Combine(Application.StartupPath, "tmp")
        Assert.False(IO.File.Exists(IO.Path.Combine(tmp, "Liste B.csv")) Or IO.File.Exists(IO.Path.Combine(tmp, "Liste B.sco")))
        UI.Do(Sub()
                  Assert.False(main.IsDisposed)
                  Assert.Equal({"Liste A"}, main.ComboBox4.Items.Cast(Of Object).Select(Function(i) i.ToString()))
                  Assert.Equal({"Das Erste"}, main.ListView3.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
              End Sub)
        UI.Answer(DialogResult.Yes)
        UI.Do(Sub() main.CheckBox7.Checked = False)
    End Sub

    ''' <summary>
    ''' Tools > DMS Packer takes a saved channel list, asks its source (Dialog2, titled with the
    ''' file's name) and packs it with Dialog6 under the name edited in TextBox1.
    ''' </summary>
    <Fact>
    Public Sub DMS_Packer_packs_a_saved_channel_list_under_the_source_asked()
        Dim main = StartWithSatellite()
        Dim listPath = IO.Path.Combine(Folder, "Astra.csv")
        IO.File.WriteAllText(listPath, SatelliteList)
        Dim zipPath = IO.Path.Combine(Folder, "packer.zip")
        UI.Answers.Enqueue(PackWhenFilled("Astra 19.2E"))
        UI.Answers.Enqueue(UI.PickFile(listPath))
        UI.Answers.Enqueue(Function(f)
                               CType(f, WindowsApplication1.Dialog2).ComboBox1.SelectedItem = "3"
                               Return DialogResult.OK
                           End Function)
        UI.Answers.Enqueue(Press(Of WindowsApplication1.Dialog6)("Create"))
        UI.Answers.Enqueue(UI.PickFile(zipPath))
        UI.Do(Sub() main.DMSPackerToolStripMenuItem.PerformClick())

        Assert.Contains("Astra.csv", UI.Seen)
        Assert.Equal(SatelliteList, ReadZip(zipPath)("3/Astra 19.2E.csv"))
    End Sub

    ''' <summary>Closing the delivery choice (Dialog5 for the current list, Dialog6 in the DMS Packer) with its close box neither saves nor loads a package.</summary>
    <Fact>
    Public Sub Dismissed_delivery_choice_saves_and_loads_nothing()
        Dim main = StartWithSatellite()
        AddChannels(main, "Das Erste")
        Dim listPath = IO.Path.Combine(Folder, "Astra.csv")
        IO.File.WriteAllText(listPath, SatelliteList)
        Dim dismiss As Func(Of Form, DialogResult) = Function(f)
                                                        f.Close()
                                                        Return DialogResult.None
                                                    End Function
        UI.Answers.Enqueue(PackWhenFilled())
        UI.Answers.Enqueue(dismiss)
        UI.Do(Sub() main.Button17.PerformClick())
        UI.Answers.Enqueue(PackWhenFilled())
        UI.Answers.Enqueue(UI.PickFile(listPath))
        UI.Answer(DialogResult.OK)
        UI.Answers.Enqueue(dismiss)
        UI.Do(Sub() main.DMSPackerToolStripMenuItem.PerformClick())

        Assert.Equal(2, UI.Seen.Where(Function(s) s = "DMS Package laden / erstellen...").Count())
        Assert.DoesNotContain("DMS / BrowserTV Package speichern...", UI.Seen)
    End Sub

    ''' <summary>A saved list without rows does not tell its system: SelectSystem asks, Cancel is DVB-C (no source).</summary>
    <Fact>
    Public Sub DMS_Packer_asks_the_system_of_a_list_that_does_not_tell_it()
        Dim main = StartWithSatellite()
        Dim listPath = IO.Path.Combine(Folder, "Leer.csv")
        IO.File.WriteAllText(listPath, SatelliteList.Split({Environment.NewLine}, StringSplitOptions.None)(0) & Environment.NewLine)
        Dim zipPath = IO.Path.Combine(Folder, "empty.zip")
        UI.Answers.Enqueue(PackWhenFilled())
        UI.Answers.Enqueue(UI.PickFile(listPath))
        UI.Answers.Enqueue(Press(Of WindowsApplication1.SelectSystem)("Cancel_Button"))
        UI.Answers.Enqueue(Press(Of WindowsApplication1.Dialog6)("Create"))
        UI.Answers.Enqueue(UI.PickFile(zipPath))
        UI.Do(Sub() main.DMSPackerToolStripMenuItem.PerformClick())

        Assert.Contains("Für was für ein System ist die ausgewählte Datei", UI.Seen)
        Assert.DoesNotContain("Leer.csv", UI.Seen)
        Assert.Equal({"0/Leer.csv"}, ReadZip(zipPath).Keys)
    End Sub

    ''' <summary>
    ''' Channels from two sources are refused by the writer: no list reaches the packer, which then
    ''' only offers saved lists.
    ''' </summary>
    <Fact>
    Public Sub Mixed_source_list_is_refused()
        Dim main = StartWithSatellite()
        AddChannels(main, "Das Erste")
        UI.Do(Sub() main.ComboBox2.SelectedIndex = 1)
        AddChannels(main, "ZDF")
        UI.Answer(DialogResult.OK)
        UI.Answers.Enqueue(Function(f) DialogResult.None)
        UI.Answer(DialogResult.Cancel)
        UI.Do(Sub() main.Button17.PerformClick())

        Assert.Contains(UI.Seen, Function(s) s.StartsWith("Fehler in Listenzusammenstellung...: Es befinden sich unterschiedliche Systeme"))
        Assert.DoesNotContain(UI.Seen, Function(s) s.StartsWith("DMS Package laden"))
    End Sub

End Class
