Imports ICSharpCode.SharpZipLib.Zip
Imports Scontistica.fendalia.common
Imports Scontistica.Manager

''' <summary>The rules of the common parts: conversions, settings files, zip files.</summary>
Public Class RegoleTests

    <Fact>
    Public Sub StrToDec_TakesTheLastDigitsAsDecimals()
        ' StrToDec takes the last n digits as the decimal part, so " 12345 " with 2 decimals
        ' becomes 123.45 once the spaces are dropped. "45" has exactly two digits and becomes
        ' 0.45. "5" is shorter than the decimal count and gives 0, and any non-digit, as in
        ' "1x345", also gives 0.
        Dim g As New GesCfgParam
        Assert.Equal(123.45D, g.StrToDec(" 12345 ", 2))
        Assert.Equal(0.45D, g.StrToDec("45", 2))
        Assert.Equal(0D, g.StrToDec("5", 2))
        Assert.Equal(12D, g.StrToDec("12", 0))
        Assert.Equal(0D, g.StrToDec("1x345", 2))
    End Sub

    <Fact>
    Public Sub SplitKey_ReadsOneBasedStartLengthAndDecimals()
        ' The key fields are start, length and, for numbers, decimals. The start is one-based in
        ' the key and comes back zero-based, so "3;5;2" yields start 2. A key with too few fields,
        ' or with a start that is not a number, returns False.
        Dim g As New GesCfgParam
        Dim inizio, lunghezza, decimali As Integer
        Assert.True(g.SplitKeyForNumber("3;5;2", ";"c, inizio, lunghezza, decimali))
        Assert.Equal({2, 5, 2}, {inizio, lunghezza, decimali})
        Assert.False(g.SplitKeyForNumber("3;5", ";"c, inizio, lunghezza, decimali))
        Assert.True(g.SplitKeyForString("4;6", ";"c, inizio, lunghezza))
        Assert.Equal({3, 6}, {inizio, lunghezza})
        Assert.False(g.SplitKeyForString("4", ";"c, inizio, lunghezza))
        Assert.False(g.SplitKeyForString("a;6", ";"c, inizio, lunghezza))
    End Sub

    <Fact>
    Public Sub StrToInt_GivesZeroForEmptyOrText()
        ' Empty or non-numeric text converts to 0 instead of raising an error.
        Dim g As New GesCfgParam
        Assert.Equal(12, g.StrToInt("12"))
        Assert.Equal(0, g.StrToInt(""))
        Assert.Equal(0, g.StrToInt("dodici"))
    End Sub

    <Fact>
    Public Sub DataToString_AndBack()
        ' Dates are written as yyyyMMdd, with an optional " HH:mm:ss" in which single-digit parts
        ' are zero-padded (9:07:03 becomes 09:07:03). Passing False when reading drops the time,
        ' and an empty string reads back as the default Date.
        Dim d As New Date(2026, 12, 5, 9, 7, 3)
        Assert.Equal("20261205", Functions.DataToString(d))
        Assert.Equal("20261205 09:07:03", Functions.DataToString(d, True))
        Assert.Equal(d, Functions.StringToData("20261205 09:07:03"))
        Assert.Equal(d.Date, Functions.StringToData("20261205 09:07:03", False))
        Assert.Equal(Nothing, Functions.StringToData(""))
    End Sub

    <Fact>
    Public Sub XMLFileConfig_ReadsWithDefaultSetsAndCreates()
        ' A key that is missing returns the given default. SetSetting both overwrites an existing
        ' key and adds a new one, and it writes to the file, since a second instance reading the
        ' same file sees both values.
        Dim file As String = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<configuration><appSettings><add key=""A"" value=""1"" /></appSettings></configuration>")
        Dim cfg As New XMLFileConfig(file)
        Assert.Equal("1", cfg.GetSettingDefault("A", "x"))
        Assert.Equal("x", cfg.GetSettingDefault("B", "x"))
        cfg.SetSetting("A", "2")
        cfg.SetSetting("B", "3")
        Dim riletto As New XMLFileConfig(file)
        Assert.Equal("2", riletto.GetSettingDefault("A", "x"))
        Assert.Equal("3", riletto.GetSettingDefault("B", "x"))
    End Sub

    <Fact>
    Public Sub CFGManager_DefaultsAndASettingWrittenAndLoadedBack()
        ' The general settings file is replaced with one that holds only ChiaveCript. This shows
        ' that Modalita and both numeric settings fall back to SERVER, 30 and 30. It also shows
        ' that assigning PercentualeSconto persists it, since a reload reads back 25. The original
        ' text is restored so that later tests start from the same settings.
        Directory.SetCurrentDirectory(Cartella)
        Dim originale As String = File.ReadAllText(FileGenerale)
        Try
            File.WriteAllText(FileGenerale, "<configuration><appSettings><add key=""ChiaveCript"" value=""77"" /></appSettings></configuration>")
            CFGManager.caricaImpostazioni()
            Assert.Equal("SERVER", CFGManager.Modalita)
            Assert.Equal(30, CFGManager.PercentualeSconto)
            Assert.Equal(30, CFGManager.GiorniDiSincronizzazione)
            Assert.Equal("77", CFGManager.ChiaveCript)
            CFGManager.PercentualeSconto = 25
            CFGManager.caricaImpostazioni()
            Assert.Equal(25, CFGManager.PercentualeSconto)
        Finally
            File.WriteAllText(FileGenerale, originale)
        End Try
    End Sub

    <Fact>
    Public Sub CreaZipFile_KeepsEachFileUnderItsNameWithItsBytes()
        ' The second file holds 300000 bytes cycling through 251 values, so the comparison checks
        ' a large body byte for byte and not only a short text.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        Dim contenuti As New Dictionary(Of String, Byte()) From {
            {"Options.xml", Text.Encoding.UTF8.GetBytes("<a>1</a>")},
            {"Sconto.xml", Enumerable.Range(0, 300000).Select(Function(i) CByte(i Mod 251)).ToArray()}}
        For Each kv In contenuti
            File.WriteAllBytes(Path.Combine(dir, kv.Key), kv.Value)
        Next
        Dim zip As String = Path.Combine(dir, "DataSync.zip")
        Directory.SetCurrentDirectory(Cartella)
        Dim fm As New FilesManager(dir, "")
        fm.creaZipFile(zip, contenuti.Keys.Select(Function(n) Path.Combine(dir, n)).ToList())
        ' Each entry is found under its bare file name, with no folder part. The count of exactly
        ' 2 shows that the zip being written in the same folder is not added to itself.
        Using z As New ZipFile(zip)
            Assert.Equal(2, CInt(z.Count))
            For Each kv In contenuti
                Dim voce As ZipEntry = z.GetEntry(kv.Key)
                Using s As Stream = z.GetInputStream(voce), ms As New MemoryStream
                    s.CopyTo(ms)
                    Assert.Equal(kv.Value, ms.ToArray())
                End Using
            Next
        End Using
    End Sub

End Class
