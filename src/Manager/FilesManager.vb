' Moves shop data files between a source folder, a working folder under the startup path, an
' archive and a per-shop FTP account. Incoming files, plain or zipped, are sorted by file name
' into one WorkingDir subfolder per file type. The name rules are negozi, ordini, tabelle, or
' names starting with pl or ls. The catalogation methods later copy or move processed files into
' year, season or stamped names under Archive. The FTP methods log in with the shop's code and
' password and choose /IN/ or /OUT/ by caller side, so what one side uploads is what the other
' side lists, downloads and deletes. Zip work goes through estraiZIPfile and creaZipFile, in temp
' folders that either carry a fixed name prefix plus a GUID swept by cancellaDirectoryTMP, or are
' the shared temp IN_Negozi folder that the FTP zip methods wipe before use.
Imports Scontistica.fendalia.common
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Transactions

Namespace Manager
    ''' <summary>
    ''' Holds four base paths set once by the constructor plus an FTP client field that each FTP
    ''' method overwrites with a client for the shop it is given, so the field keeps only the last
    ''' connection built.
    ''' </summary>
    Public Class FilesManager
#Region "Costanti"
        ''' <summary>
        ''' Subfolder names used under both WorkingDir and Archive. getFile, getFiles and spostaFile
        ''' map TipoFile values onto the first four, while IN_Negozi holds per-shop downloads and
        ''' also names the shared temp extraction folder.
        ''' </summary>
        Const NegoziNameFolder = "Negozi"
        Const TabelleNameFolder = "Tabelle"
        Const OrdiniNameFolder = "Ordini"
        Const PackingListNameFolder = "PackingList"
        Const IN_NegoziNameFolder = "IN_Negozi"
#End Region

#Region "Variabili di classe"
        ''' <summary>
        ''' Name prefix for the GUID temp folders made by getFile and getFiles. cancellaDirectoryTMP
        ''' deletes every folder in the temp path whose name starts with it, including folders left
        ''' by other instances or earlier runs.
        ''' </summary>
        Const tmpName As String = "SPCX56G01"
        ''' <summary>
        ''' Reassigned by delFTPFiles, putFTPFiles, getFTPFiles and possoEseguireEsportazioneRidotta
        ''' with a client built from the shop passed in.
        ''' </summary>
        Dim ftp As fendalia.common.FTPclient
        ''' <summary>
        ''' WorkingDir under the startup path. It ends with a backslash, so subfolder names are
        ''' appended to it without adding a separator.
        ''' </summary>
        Dim mFilesDstPath As String
        ''' <summary>
        ''' Folder scanned by getFiles. Every top-level file in it is deleted once processed.
        ''' </summary>
        Dim mFilesSrcPath As String
        ''' <summary>
        ''' Passed as the first argument to every FTPclient built in this class.
        ''' </summary>
        Dim mFilesFtpPath As String
        ''' <summary>
        ''' User temp path from Path.GetTempPath, which ends with a separator, so the prefix and
        ''' GUID are appended directly.
        ''' </summary>
        Dim mFilesTmpPath As String
        ''' <summary>
        ''' Archive root used by catalogaPL, catalogaOrdine, catalogaTabelle and catalogaNegozi.
        ''' </summary>
        Dim mFilesArchivePath As String
#End Region

#Region "Eventi della Classe"
        ''' <summary>
        ''' Inventario has no folder mapping. getFile and getFiles leave Cartella empty for it, and
        ''' the name rules in spostaFile and valutaSeSpostareIlFile never yield it.
        ''' </summary>
        Public Enum TipoFile
            Ordine
            Tabella
            Negozio
            PackingList
            Inventario
        End Enum

        ''' <summary>
        ''' Each member selects one XML file in the shop's IN_Negozi folder when passed to
        ''' caricaDataTable.
        ''' </summary>
        Public Enum TipoDataTable
            DesVar
            Negozi
            Options
            Insieme
            Sconto
        End Enum

        ''' <summary>
        ''' Selects the FTP folder. A server reads and deletes in /OUT/ and uploads to /IN/, and a
        ''' client does the opposite, so each side reads what the other writes.
        ''' </summary>
        Public Enum TipoChiamante
            Client = 0
            Server = 1
        End Enum

        ''' <summary>
        ''' Avanzamento is the step reached out of Totale. getFiles raises it once per source file,
        ''' while getFTPFiles uses fixed steps 1 to 6.
        ''' </summary>
        Public Event OperazioneInCorso(ByVal Avanzamento As Integer, ByVal Totale As Integer)
        Public Event OperazioneCompletata()
        Dim AggiornaProgressBarEvent As New EventArgs
#End Region

#Region "Costruttori"
        ''' <summary>
        ''' Only stores paths; no folder is created here. getFiles and getFTPFiles create the
        ''' WorkingDir subfolders through controllaCartelleBase, and the catalogation methods create
        ''' archive folders as they need them.
        ''' </summary>
        Public Sub New(ByVal FilesSrcPath As String, ByVal FTPPath As String)
            Try
                ' Application.StartupPath ties the working and archive roots to the executable's
                ' folder, not to the current directory.
                mFilesDstPath = Application.StartupPath + "\WorkingDir\"
                mFilesArchivePath = Application.StartupPath & "\Archive\"
                mFilesSrcPath = FilesSrcPath
                mFilesFtpPath = FTPPath
                mFilesTmpPath = System.IO.Path.GetTempPath()
            Catch ex As Exception
                Throw New Exception("Errore nel costruttore di FilesManager!", ex)
            End Try
        End Sub
#End Region

#Region "Metodi Privati"
        ''' <summary>
        ''' Creates each missing WorkingDir subfolder and leaves existing ones and their files
        ''' untouched. Each creation is followed by a 50 ms sleep, a pattern repeated after most
        ''' file operations in this class. Any failure is rethrown wrapped.
        ''' </summary>
        Private Sub controllaCartelleBase()
            Try
                If Not Directory.Exists(mFilesDstPath & NegoziNameFolder) Then
                    Directory.CreateDirectory(mFilesDstPath & "\" & NegoziNameFolder)
                    Threading.Thread.Sleep(50)
                End If
                If Not Directory.Exists(mFilesDstPath & OrdiniNameFolder) Then
                    Directory.CreateDirectory(mFilesDstPath & "\" & OrdiniNameFolder)
                    Threading.Thread.Sleep(50)
                End If
                If Not Directory.Exists(mFilesDstPath & TabelleNameFolder) Then
                    Directory.CreateDirectory(mFilesDstPath & "\" & TabelleNameFolder)
                    Threading.Thread.Sleep(50)
                End If
                If Not Directory.Exists(mFilesDstPath & PackingListNameFolder) Then
                    Directory.CreateDirectory(mFilesDstPath & "\" & PackingListNameFolder)
                    Threading.Thread.Sleep(50)
                End If
                If Not Directory.Exists(mFilesDstPath & IN_NegoziNameFolder) Then
                    Directory.CreateDirectory(mFilesDstPath & "\" & IN_NegoziNameFolder)
                    Threading.Thread.Sleep(50)
                End If
            Catch ex As Exception
                Throw New Exception("Eccezione nella creazione della struttura base delle cartelle", ex)
            End Try
        End Sub
#End Region

#Region "Metodi Pubblici"
        ''' <summary>
        ''' Vengono catalogate le packing list
        ''' sistemando nella struttura delle cartelle
        ''' di archive
        ''' </summary>
        Public Sub catalogaPL(ByVal NomeFilePLB As String, _
                              ByVal NomeFileLSB As String, _
                              ByVal Stagioni As String, _
                              ByVal AnnoLst As List(Of String), Optional ByVal CancellaFile As Boolean = True)
            Dim AnnoDoAIfolder As Boolean = False
            Dim MyPathAI As String
            Dim MyPathPE As String
            Dim MyPathCC As String
            Dim isAnnoDoPEfolder As Boolean = False
            Dim isAnnoDoCCfolder As Boolean = False
            ' Archive\PackingList. The year folders and the shared CC folder sit below it.
            Dim ArchivePackingList As String = mFilesArchivePath & PackingListNameFolder

            Try
                If Stagioni.Contains("A") Or Stagioni.Contains("I") Then AnnoDoAIfolder = True
                If Stagioni.Contains("P") Or Stagioni.Contains("E") Then isAnnoDoPEfolder = True
                If Stagioni.Contains("C") Then isAnnoDoCCfolder = True

                ' Example: Stagioni "AIC" with years {"9","10"} copies the files to
                ' PackingList\2009\AI and PackingList\2010\AI. It also copies them twice to
                ' PackingList\CC, where the second copy replaces the first.
                For Each AnnoX As String In AnnoLst
                    ' Values below 100 are treated as two-digit years and get 2000 added, so "9"
                    ' becomes "2009". A non-numeric value makes CInt throw, which ends the loop in
                    ' the Catch below.
                    If CInt(AnnoX) < 100 Then AnnoX = CStr(2000 + CInt(AnnoX))
                    MyPathAI = ArchivePackingList & "\" & AnnoX & "\AI\"
                    MyPathPE = ArchivePackingList & "\" & AnnoX & "\PE\"
                    ' CC has no year level, so every pass of the loop targets the same folder.
                    MyPathCC = ArchivePackingList & "\CC\"

                    'logica di copia
                    If AnnoDoAIfolder = True Then
                        ' An existing copy with the same name is deleted first, because File.Copy
                        ' without the overwrite flag throws when the target exists.
                        If Not Directory.Exists(MyPathAI) Then Directory.CreateDirectory(MyPathAI)
                        Threading.Thread.Sleep(50)
                        If File.Exists(MyPathAI & Path.GetFileName(NomeFilePLB)) Then
                            File.Delete(MyPathAI & Path.GetFileName(NomeFilePLB))
                            Threading.Thread.Sleep(50)
                        End If
                        File.Copy(NomeFilePLB, MyPathAI & Path.GetFileName(NomeFilePLB))
                        Threading.Thread.Sleep(50)

                        ' The LSB file is optional. A blank or whitespace-only name skips it in
                        ' all three folders.
                        If NomeFileLSB.Trim <> "" Then
                            If File.Exists(MyPathAI & Path.GetFileName(NomeFileLSB)) Then
                                File.Delete(MyPathAI & Path.GetFileName(NomeFileLSB))
                                Threading.Thread.Sleep(50)
                            End If
                            File.Copy(NomeFileLSB, MyPathAI & Path.GetFileName(NomeFileLSB))
                            Threading.Thread.Sleep(50)
                        End If
                    End If
                    If isAnnoDoPEfolder = True Then
                        If Not Directory.Exists(MyPathPE) Then Directory.CreateDirectory(MyPathPE)
                        Threading.Thread.Sleep(50)
                        If File.Exists(MyPathPE & Path.GetFileName(NomeFilePLB)) Then
                            File.Delete(MyPathPE & Path.GetFileName(NomeFilePLB))
                            Threading.Thread.Sleep(50)
                        End If
                        File.Copy(NomeFilePLB, MyPathPE & Path.GetFileName(NomeFilePLB))
                        Threading.Thread.Sleep(50)

                        If NomeFileLSB.Trim <> "" Then
                            If File.Exists(MyPathPE & Path.GetFileName(NomeFileLSB)) Then
                                File.Delete(MyPathPE & Path.GetFileName(NomeFileLSB))
                                Threading.Thread.Sleep(50)
                            End If
                            File.Copy(NomeFileLSB, MyPathPE & Path.GetFileName(NomeFileLSB))
                            Threading.Thread.Sleep(50)
                        End If
                    End If
                    If isAnnoDoCCfolder = True Then
                        ' Same delete-then-copy sequence as the AI branch, repeated in each pass
                        ' for the shared CC folder.
                        If Not Directory.Exists(MyPathCC) Then Directory.CreateDirectory(MyPathCC)
                        Threading.Thread.Sleep(50)
                        If File.Exists(MyPathCC & Path.GetFileName(NomeFilePLB)) Then
                            File.Delete(MyPathCC & Path.GetFileName(NomeFilePLB))
                            Threading.Thread.Sleep(50)
                        End If
                        File.Copy(NomeFilePLB, MyPathCC & Path.GetFileName(NomeFilePLB))
                        Threading.Thread.Sleep(50)

                        If NomeFileLSB.Trim <> "" Then
                            If File.Exists(MyPathCC & Path.GetFileName(NomeFileLSB)) Then
                                File.Delete(MyPathCC & Path.GetFileName(NomeFileLSB))
                                Threading.Thread.Sleep(50)
                            End If
                            File.Copy(NomeFileLSB, MyPathCC & Path.GetFileName(NomeFileLSB))
                            Threading.Thread.Sleep(50)
                        End If
                    End If
                Next

                ' The source files are deleted only after every copy succeeded. An exception
                ' earlier leaves them in place, while any copies already made stay in the archive.
                If CancellaFile = True Then
                    File.Delete(NomeFilePLB)
                    Threading.Thread.Sleep(50)
                    If NomeFileLSB <> "" Then File.Delete(NomeFileLSB)
                    Threading.Thread.Sleep(50)
                End If
            Catch ex As Exception
                ' Errors are logged and not rethrown, so the caller receives no signal that
                ' cataloguing failed part way.
                MyLog.SystemError("FilesManager", _
                                  "Errore nella catalogazione delle PackingList: " & NomeFilePLB, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Vengono catalogati gli ordini
        ''' sistemando nella struttura delle cartelle
        ''' di archive
        ''' </summary>
        ''' <param name="NomeFile">Nome con path completo</param>
        Public Sub catalogaOrdine(ByVal NomeFile As String, _
                                  ByVal Stagioni As String, _
                                  ByVal AnnoLst As List(Of String), Optional ByVal CancellaFile As Boolean = True)
            Dim AnnoDoAIfolder As Boolean = False
            Dim MyPathAI As String
            Dim MyPathPE As String
            Dim isAnnoDoPEfolder As Boolean = False
            ' Archive\Ordini. Unlike packing lists, orders have only year-level AI and PE folders.
            Dim ArchiveOrdini As String = mFilesArchivePath & OrdiniNameFolder

            Try
                ' Same season rule as catalogaPL, but there is no CC branch, so a Stagioni of "C"
                ' alone copies nothing and, with CancellaFile set, still deletes the source.
                If Stagioni.Contains("A") Or Stagioni.Contains("I") Then AnnoDoAIfolder = True
                If Stagioni.Contains("P") Or Stagioni.Contains("E") Then isAnnoDoPEfolder = True

                ' Example: years {"9"} with Stagioni "E" copies the order only to Ordini\2009\PE.
                For Each AnnoX As String In AnnoLst
                    ' Two-digit years get 2000 added. A non-numeric entry throws and is logged
                    ' below, stopping the remaining years.
                    If CInt(AnnoX) < 100 Then AnnoX = CStr(2000 + CInt(AnnoX))
                    MyPathAI = ArchiveOrdini & "\" & AnnoX & "\AI\"
                    MyPathPE = ArchiveOrdini & "\" & AnnoX & "\PE\"

                    'logica di copia
                    If AnnoDoAIfolder = True Then
                        If Not Directory.Exists(MyPathAI) Then Directory.CreateDirectory(MyPathAI)
                        Threading.Thread.Sleep(50)
                        ' The old copy is removed first, since File.Copy without overwrite throws
                        ' on an existing target.
                        If File.Exists(MyPathAI & Path.GetFileName(NomeFile)) Then
                            File.Delete(MyPathAI & Path.GetFileName(NomeFile))
                            Threading.Thread.Sleep(50)
                        End If
                        File.Copy(NomeFile, MyPathAI & Path.GetFileName(NomeFile))
                        Threading.Thread.Sleep(50)
                    End If
                    If isAnnoDoPEfolder = True Then
                        If Not Directory.Exists(MyPathPE) Then Directory.CreateDirectory(MyPathPE)
                        Threading.Thread.Sleep(50)
                        If File.Exists(MyPathPE & Path.GetFileName(NomeFile)) Then
                            File.Delete(MyPathPE & Path.GetFileName(NomeFile))
                            Threading.Thread.Sleep(50)
                        End If
                        File.Copy(NomeFile, MyPathPE & Path.GetFileName(NomeFile))
                        Threading.Thread.Sleep(50)
                    End If
                Next
                ' Reached only after all copies, so a failure above keeps the source file.
                If CancellaFile = True Then
                    File.Delete(NomeFile)
                    Threading.Thread.Sleep(50)
                End If
            Catch ex As Exception
                ' Logged and swallowed like catalogaPL. Exceptions never reach the caller.
                MyLog.SystemError("FilesManager", _
                                  "Errore nella catalogazione degli ordini: " & NomeFile, ex)
            End Try
        End Sub

        ''' <summary>
        ''' Catalogo il file Tabelle caricato
        ''' </summary>
        ''' <param name="nomeFileTabelle">Puo` essere solo Tabelle : Start in corso  oppure il nome dell'ultimo file salvato qualsiasi</param>
        Public Sub catalogaTabelle(ByVal nomeFileTabelle As String)
            ' The stamp joins year, month, day, hour, minute and second without padding, so its
            ' length varies. Two calls in the same second produce the same name, and File.Move
            ' then throws because the target exists.
            Dim TempData As String = Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & Now.Second

            ' Unlike getFile and getFiles, there is no Try here, so any file system error reaches
            ' the caller unwrapped.
            If Not Directory.Exists(mFilesArchivePath & TabelleNameFolder) Then
                Directory.CreateDirectory(mFilesArchivePath & TabelleNameFolder)
            End If
            Threading.Thread.Sleep(50)
            ' The file is moved, not copied, so the source is gone afterwards. The stamp goes
            ' before the extension: Tabelle.xml becomes Tabelle followed by the stamp and .xml.
            File.Move(nomeFileTabelle, mFilesArchivePath & TabelleNameFolder & "\" & _
                      Path.GetFileNameWithoutExtension(nomeFileTabelle) & _
                      TempData & Path.GetExtension(nomeFileTabelle))
            Threading.Thread.Sleep(50)
        End Sub

        ''' <summary>
        ''' Catalogo il file Negozi caricato
        ''' </summary>
        ''' <param name="nomeFileNegozi">Puo` essere solo Negozi : Start in corso  oppure il nome dell'ultimo file salvato qualsiasi</param>
        Public Sub catalogaNegozi(ByVal nomeFileNegozi As String)
            ' Same unpadded stamp as catalogaTabelle, with the same collision within one second.
            Dim TempData As String = Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & Now.Second

            If Not Directory.Exists(mFilesArchivePath & NegoziNameFolder) Then
                Directory.CreateDirectory(mFilesArchivePath & NegoziNameFolder)
            End If
            Threading.Thread.Sleep(50)
            ' Moves the file into Archive\Negozi with the stamp before the extension. Exceptions
            ' reach the caller as in catalogaTabelle.
            File.Move(nomeFileNegozi, mFilesArchivePath & NegoziNameFolder & "\" & _
                      Path.GetFileNameWithoutExtension(nomeFileNegozi) & _
                      TempData & Path.GetExtension(nomeFileNegozi))
            Threading.Thread.Sleep(50)
        End Sub


#Region "Recupero i files in un sol colpo"
        ''' <summary>
        ''' Recupera i file nella cartella specificata
        ''' </summary>
        ''' <param name="MyFile">Percorso completo del file da gestire</param>
        ''' <param name="Tipo">Tipo del file che viene gestito. Serve per lo spostamento</param>
        Public Function getFile(ByVal MyFile As String, _
                                ByVal Tipo As TipoFile) As List(Of String)
            ' Required joins any ambient transaction. The scope completes only when ts.Complete is
            ' reached, so any exception leaves it uncompleted.
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim FInfo As FileInfo
                    Dim DInfo As DirectoryInfo
                    Dim ZinfoTMP As FileInfo
                    Dim tmpDirectory As DirectoryInfo
                    Dim tmpFInfo() As FileInfo
                    ' Collects destination paths in WorkingDir. It is returned empty when no file
                    ' matched Tipo.
                    Dim lstFiles As New List(Of String)
                    Dim Cartella As String
                    Dim PLSuffix As String = ""
                    Dim tmpPath As String = mFilesTmpPath

                    Try
                        Cartella = ""
                        ' Unlike getFiles, this does not call controllaCartelleBase, so the target
                        ' WorkingDir subfolder must already exist or File.Copy fails.
                        FInfo = New FileInfo(MyFile)

                        ' Inventario leaves Cartella empty. valutaSeSpostareIlFile then rejects
                        ' every name, so nothing is copied for it.
                        Select Case Tipo
                            Case TipoFile.Negozio : Cartella = NegoziNameFolder
                            Case TipoFile.Ordine : Cartella = OrdiniNameFolder
                            Case TipoFile.PackingList : Cartella = PackingListNameFolder
                            Case TipoFile.Tabella : Cartella = TabelleNameFolder
                        End Select

                        ' The zip test uses only the extension, compared in lower case, so .ZIP
                        ' also matches.
                        If Path.GetExtension(FInfo.Name).ToLower = ".zip" Then
                            ' A fresh GUID-named folder keeps this extraction apart from any
                            ' other. The Finally block removes it through cancellaDirectoryTMP.
                            tmpPath = mFilesTmpPath & tmpName & Guid.NewGuid.ToString
                            If Directory.Exists(tmpPath) Then
                                Directory.Delete(tmpPath, True)
                            End If
                            Directory.CreateDirectory(tmpPath)
                            Threading.Thread.Sleep(50)
                            ' estraiZIPfile needs an empty destination, which the line above has
                            ' just created.
                            estraiZIPfile(FInfo.FullName, tmpPath)
                            tmpDirectory = New DirectoryInfo(tmpPath)
                            ' GetFiles with a pattern lists only the top level, so files stored in
                            ' folders inside the zip are not considered.
                            tmpFInfo = tmpDirectory.GetFiles("*.*")
                            For Each ZinfoTMP In tmpFInfo
                                ' Only entries whose names match Tipo are copied. The rest of the
                                ' archive is ignored and removed with the temp folder.
                                If valutaSeSpostareIlFile(ZinfoTMP.Name, Tipo) Then
                                    If Tipo = TipoFile.PackingList Then
                                        PLSuffix = ""
                                    Else
                                        PLSuffix = Now.Year.ToString & Format(Now.Month, "0#") & Format(Now.Day, "0#") & _
                                                    Format(Now.Hour, "0#") & Format(Now.Minute, "0#") & Format(Now.Second, "0#")
                                    End If
                                    ' Extracted files keep their own name without a stamp, so each
                                    ' one replaces any earlier file of the same name in the
                                    ' folder.
                                    Dim destPath As String = mFilesDstPath & Cartella & "\"
                                    Dim removeExtension As String = System.IO.Path.GetFileNameWithoutExtension(ZinfoTMP.Name)
                                    Dim Extension As String = Path.GetExtension(ZinfoTMP.Name)

                                    If File.Exists(destPath & removeExtension & Extension) Then
                                        File.Delete(destPath & removeExtension & Extension)
                                        Threading.Thread.Sleep(50)
                                    End If

                                    File.Copy(ZinfoTMP.FullName, destPath & removeExtension & Extension)
                                    Threading.Thread.Sleep(50)
                                    lstFiles.Add(destPath & removeExtension & Extension)
                                End If
                            Next
                            tmpDirectory = Nothing
                            tmpFInfo = Nothing
                            ZinfoTMP = Nothing
                        Else
                            ' A plain file is filtered by the same name rule as a zip entry.
                            If valutaSeSpostareIlFile(FInfo.Name, Tipo) Then
                                If Tipo = TipoFile.PackingList Then
                                    PLSuffix = ""
                                Else
                                    ' The stamp is year, month, day, hour, minute and second, with
                                    ' two-digit fields from the "0#" format, so stamps sort by
                                    ' time. For Ordine, Ordini.xml is stored as Ordini followed by
                                    ' the stamp and .xml, while a packing list such as PL1.txt
                                    ' keeps its name.
                                    PLSuffix = Now.Year.ToString & Format(Now.Month, "0#") & Format(Now.Day, "0#") & _
                                                Format(Now.Hour, "0#") & Format(Now.Minute, "0#") & Format(Now.Second, "0#")
                                End If
                                Dim destPath As String = mFilesDstPath & Cartella & "\"
                                Dim removeExtension As String = Path.GetFileNameWithoutExtension(FInfo.Name)
                                Dim Extension As String = Path.GetExtension(FInfo.Name)

                                ' The old copy is removed first, so a same-named file from an
                                ' earlier call is replaced.
                                If File.Exists(destPath & removeExtension & PLSuffix & Extension) Then
                                    File.Delete(destPath & removeExtension & PLSuffix & Extension)
                                    Threading.Thread.Sleep(50)
                                End If

                                File.Copy(FInfo.FullName, destPath & removeExtension & PLSuffix & Extension)
                                Threading.Thread.Sleep(50)

                                lstFiles.Add(destPath & removeExtension & PLSuffix & Extension)
                            End If
                        End If

                        ' cancellaDirectoryTMP raises OperazioneCompletata again from the Finally
                        ' block, so listeners hear it twice on success.
                        RaiseEvent OperazioneCompletata()

                        DInfo = Nothing
                        FInfo = Nothing
                        ts.Complete()
                        Return lstFiles
                    Catch ex As Exception
                        ' The original exception is kept as the inner exception, and the message
                        ' names getFiles even though it comes from getFile.
                        Throw New Exception("Eccezione in getFiles", ex)
                    End Try
                Finally
                    ' Runs on success and on failure, and removes every prefixed temp folder. An
                    ' exception thrown here would replace one already in flight.
                    Me.cancellaDirectoryTMP()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Recupera i file nella cartella specificata
        ''' </summary>
        ''' <param name="Tipo">Tipo del file che viene gestito. Serve per lo spostamento</param>
        Public Function getFiles(ByVal Tipo As TipoFile) As List(Of String)
            ' Joins any ambient transaction. An exception before ts.Complete leaves the scope
            ' uncompleted.
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim DInfo As DirectoryInfo
                    Dim FInfo() As FileInfo
                    Dim i As Integer
                    Dim FileItem As FileInfo
                    Dim ZinfoTMP As FileInfo
                    Dim tmpDirectory As DirectoryInfo
                    Dim TmpFInfo() As FileInfo
                    Dim lstFiles As New List(Of String)
                    Dim Cartella As String
                    Dim tmpPath As String = mFilesTmpPath

                    Try
                        Cartella = ""
                        ' Makes sure every WorkingDir subfolder exists before spostaFile copies
                        ' into them.
                        controllaCartelleBase()

                        Select Case Tipo
                            Case TipoFile.Negozio : Cartella = NegoziNameFolder
                            Case TipoFile.Ordine : Cartella = OrdiniNameFolder
                            Case TipoFile.PackingList : Cartella = PackingListNameFolder
                            Case TipoFile.Tabella : Cartella = TabelleNameFolder
                        End Select

                        ' Files already in the type's folder, left by earlier calls, are listed
                        ' first, so the result can include items not touched now. For Inventario,
                        ' Cartella is empty and WorkingDir's own top-level files are listed
                        ' instead.
                        DInfo = New DirectoryInfo(mFilesDstPath & Cartella)
                        FInfo = DInfo.GetFiles("*.*")
                        For Each FileItem In FInfo
                            lstFiles.Add(FileItem.FullName)
                        Next

                        'adesso carico gi aggiornamenti e relativo spostamento
                        DInfo = New DirectoryInfo(mFilesSrcPath)
                        ' Every top-level file in the source folder is processed, whatever its
                        ' type.
                        FInfo = DInfo.GetFiles("*.*")
                        i = 0

                        For Each FileItem In FInfo
                            If Path.GetExtension(FileItem.Name).ToLower = ".zip" Then
                                ' A fresh GUID-named temp folder is used for each zip. All of them
                                ' are swept by cancellaDirectoryTMP in Finally.
                                tmpPath = mFilesTmpPath & tmpName & Guid.NewGuid.ToString
                                If Directory.Exists(tmpPath) Then
                                    Directory.Delete(tmpPath, True)
                                    Threading.Thread.Sleep(50)
                                End If
                                Directory.CreateDirectory(tmpPath)
                                Threading.Thread.Sleep(50)
                                ' The folder was just recreated empty, as estraiZIPfile requires.
                                estraiZIPfile(FileItem.FullName, tmpPath)
                                tmpDirectory = New DirectoryInfo(tmpPath)
                                TmpFInfo = tmpDirectory.GetFiles("*.*")
                                For Each ZinfoTMP In TmpFInfo
                                    ' Each extracted file is copied to the folder for its own
                                    ' type. Only those matching Tipo join the list.
                                    spostaFile(ZinfoTMP.FullName, Tipo, lstFiles)
                                Next
                                tmpDirectory = Nothing
                                TmpFInfo = Nothing
                                ZinfoTMP = Nothing
                            Else
                                spostaFile(FileItem.FullName, Tipo, lstFiles)
                            End If
                            ' i counts source files, not extracted entries, so progress reaches
                            ' FInfo.Length once all source files are done. After the event the
                            ' source file is deleted even if no name rule matched it, so
                            ' unrecognised files leave the source folder without a copy anywhere.
                            i += 1
                            RaiseEvent OperazioneInCorso(i, FInfo.Length)

                            'cancello alla fine il file sorgente
                            File.Delete(FileItem.FullName)
                            Threading.Thread.Sleep(50)
                        Next

                        ' cancellaDirectoryTMP raises this event again from Finally.
                        RaiseEvent OperazioneCompletata()

                        DInfo = Nothing
                        FInfo = Nothing
                        FileItem = Nothing
                        ts.Complete()
                        Return lstFiles
                    Catch ex As Exception
                        Throw New Exception("Eccezione in getFiles", ex)
                    End Try
                Finally
                    ' Always removes the prefixed temp folders, including those of the zips
                    ' processed above.
                    Me.cancellaDirectoryTMP()
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Classifies NomeFile by name and copies it into the WorkingDir folder for that type,
        ''' whatever TipoDaCaricare is. It adds the destination to lstStr only when the types match
        ''' and the path is not already listed. Names matching no rule are not copied.
        ''' </summary>
        Private Sub spostaFile(ByVal NomeFile As String, _
                               ByVal TipoDaCaricare As TipoFile, _
                               ByRef lstStr As List(Of String))
            Dim TipoLocale As TipoFile
            Dim cont As Boolean = True

            Try
                ' Rules are checked in this order on the lowercased name without extension: exact
                ' negozi, exact ordini, prefix pl or ls, exact tabelle. So PLB001 and lsx count as
                ' packing lists, while Negozi2 matches nothing.
                If Path.GetFileNameWithoutExtension(NomeFile).ToLower = "negozi" Then
                    TipoLocale = TipoFile.Negozio
                ElseIf Path.GetFileNameWithoutExtension(NomeFile).ToLower = "ordini" Then
                    TipoLocale = TipoFile.Ordine
                ElseIf Path.GetFileNameWithoutExtension(NomeFile).ToLower.StartsWith("pl") Or Path.GetFileNameWithoutExtension(NomeFile).ToLower.StartsWith("ls") Then
                    TipoLocale = TipoFile.PackingList
                ElseIf Path.GetFileNameWithoutExtension(NomeFile).ToLower = "tabelle" Then
                    TipoLocale = TipoFile.Tabella
                Else
                    cont = False
                End If

                If cont Then
                    Dim Cartella As String = ""
                    ' cont is True only after one of the four branches set TipoLocale, so Cartella
                    ' is never left empty here.
                    Select Case TipoLocale
                        Case TipoFile.Negozio : Cartella = NegoziNameFolder
                        Case TipoFile.Ordine : Cartella = OrdiniNameFolder
                        Case TipoFile.PackingList : Cartella = PackingListNameFolder
                        Case TipoFile.Tabella : Cartella = TabelleNameFolder
                    End Select
                    Dim PLSuffix As String
                    ' Only orders get a time stamp. Packing lists, tables and shop files keep
                    ' their name and replace any earlier copy. Example: Ordini.xml arriving in two
                    ' different seconds yields two files, while Tabelle.xml stays a single file.
                    If TipoLocale = TipoFile.PackingList Or TipoLocale = TipoFile.Tabella Or TipoLocale = TipoFile.Negozio Then
                        PLSuffix = ""
                    Else
                        ' The same zero-padded year-to-second stamp as in getFile. Two orders with
                        ' the same name in the same second still overwrite each other.
                        PLSuffix = Now.Year.ToString & Format(Now.Month, "0#") & Format(Now.Day, "0#") & _
                                            Format(Now.Hour, "0#") & Format(Now.Minute, "0#") & Format(Now.Second, "0#")
                    End If

                    ' The old copy is deleted first, because File.Copy without overwrite throws on
                    ' an existing target.
                    If File.Exists(mFilesDstPath & Cartella & "\" & Path.GetFileNameWithoutExtension(NomeFile) & PLSuffix & Path.GetExtension(NomeFile)) Then
                        File.Delete(mFilesDstPath & Cartella & "\" & Path.GetFileNameWithoutExtension(NomeFile) & PLSuffix & Path.GetExtension(NomeFile))
                        Threading.Thread.Sleep(50)
                    End If

                    File.Copy(NomeFile, mFilesDstPath & Cartella & "\" & Path.GetFileNameWithoutExtension(NomeFile) & PLSuffix & Path.GetExtension(NomeFile))
                    Threading.Thread.Sleep(50)

                    ' Other types are still copied above, and a later getFiles call for that type
                    ' picks them up by listing its folder.
                    If TipoLocale = TipoDaCaricare Then
                        'devo inserire solo un riferimento al file da caricare altrimenti ripete le importazioni
                        If Not lstStr.Contains(mFilesDstPath & Cartella & "\" & Path.GetFileNameWithoutExtension(NomeFile) & PLSuffix & Path.GetExtension(NomeFile)) Then
                            lstStr.Add(mFilesDstPath & Cartella & "\" & Path.GetFileNameWithoutExtension(NomeFile) & PLSuffix & Path.GetExtension(NomeFile))
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Wrapped and rethrown, which aborts getFiles and leaves later source files
                ' unprocessed.
                Throw New Exception("Eccezione nella valutazione e spostamento del file!", ex)
            End Try
        End Sub

        ''' <summary>
        ''' Sweeps the whole temp path, not just the current call's folder. Any directory whose name
        ''' starts with tmpName is deleted recursively. There is no Try, so a locked folder's
        ''' exception reaches the caller.
        ''' </summary>
        Private Sub cancellaDirectoryTMP()
            Dim cartelle As String()
            Dim i As Integer

            cartelle = Directory.GetDirectories(Me.mFilesTmpPath)
            For Each Cartella As String In cartelle
                i = 0
                ' DoEvents lets the message loop run between deletions, so the UI keeps repainting
                ' during a long sweep.
                Application.DoEvents()
                If Path.GetFileName(Cartella).StartsWith(tmpName) Then
                    Directory.Delete(Cartella, True)
                    Threading.Thread.Sleep(50)
                    i += 1
                    RaiseEvent OperazioneInCorso(i, Cartella.Length)
                End If
            Next

            ' Raised even when no folder was deleted.
            RaiseEvent OperazioneCompletata()
        End Sub

        ''' <summary>
        ''' Returns True when the name, lowercased and without extension, fits Tipo's rule. For
        ''' example, Ordini.XML fits Ordine and pl_01.txt fits PackingList.
        ''' </summary>
        Private Function valutaSeSpostareIlFile(ByVal NomeFile As String, ByVal Tipo As TipoFile) As Boolean
            'SPOSTARE IL FILE UNICAMENTE SE TI RIENTRA NELLO STESSO TIPO!
            Try
                ' Same name rules as spostaFile. Inventario has no case, so the function returns
                ' False for it.
                Select Case Tipo
                    Case TipoFile.Negozio
                        If Path.GetFileNameWithoutExtension(NomeFile).ToLower = "negozi" Then
                            Return True
                        Else
                            Return False
                        End If
                    Case TipoFile.Ordine
                        If Path.GetFileNameWithoutExtension(NomeFile).ToLower = "ordini" Then
                            Return True
                        Else
                            Return False
                        End If
                    Case TipoFile.PackingList
                        If Path.GetFileNameWithoutExtension(NomeFile).ToLower.StartsWith("pl") Or Path.GetFileNameWithoutExtension(NomeFile).ToLower.StartsWith("ls") Then
                            Return True
                        Else
                            Return False
                        End If
                    Case TipoFile.Tabella
                        If Path.GetFileNameWithoutExtension(NomeFile).ToLower = "tabelle" Then
                            Return True
                        Else
                            Return False
                        End If
                End Select
            Catch ex As Exception
                ' Wrapped so the caller, getFile, reports it inside its own wrapped exception.
                Throw New Exception("Eccezione nella valutazione del file da importare!", ex)
            End Try
        End Function
#End Region

        ''' <summary>
        ''' Cancella i file forniti come lista nell'uploadserver del negozio FTP di InterfaccePOS
        ''' </summary>
        ''' <param name="LSTfiles">List of string completo di path</param>
        ''' <remarks>il ritorno indica true se tutti i files sono stati 
        ''' cancellati. false in caso di mancanza di un paio di files</remarks>
        Public Function delFTPFiles(ByVal LSTfiles As List(Of String), _
                                    ByVal Negozio As Manager.NegoziManager.Negozio, _
                                    ByVal chiamante As TipoChiamante) As Boolean
            ' Joins any ambient transaction. The FTP deletions themselves happen whether or not
            ' the scope completes.
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim risultato As Boolean = True

                    ' Each call builds a new client using the shop's code and FTP password as
                    ' credentials.
                    ftp = New FTPclient(Me.mFilesFtpPath, Negozio.CodiceNegozio, Negozio.FTPPassword)

                    'cancello i files da FTP
                    Dim FilesPath As String
                    ' A server deletes from /OUT/, the folder getFTPFiles reads for a server, and
                    ' a client deletes from /IN/. Each LSTfiles entry is appended to that folder,
                    ' so entries are names relative to it.
                    If chiamante = TipoChiamante.Server Then
                        FilesPath = "/OUT/"
                    Else
                        FilesPath = "/IN/"
                    End If

                    risultato = True
                    ' A failed delete does not stop the loop; it only turns the result False. With
                    ' an empty list the method returns True.
                    For Each f As String In LSTfiles
                        If Not ftp.FtpDelete(FilesPath & f) Then risultato = False
                    Next

                    ts.Complete()
                    Return risultato Or LSTfiles.Count = 0
                Catch ex As Exception
                    ' Exceptions from the client are wrapped, so the caller sees an exception
                    ' rather than a False result.
                    Throw New Exception("Eccezione nella cancellazione dei file FTP.", ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Effettua l'intera procedura di invio verso il server FTP
        ''' di interfacce POS
        ''' </summary>
        ''' <returns>Il ritorno boolean e` true se l'invio e` avvenuto con successo</returns>
        Public Function putFTPFiles(ByVal LSTfiles As List(Of String), _
                                    ByVal Negozio As Manager.NegoziManager.Negozio, _
                                    ByVal chiamante As TipoChiamante) As Boolean
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim risultato As Boolean = True

                    Dim tmpPath, ZipName As String
                    ' Every upload carries the same name, DataSync.zip.
                    ZipName = "DataSync.zip"
                    tmpPath = System.IO.Path.GetTempPath()

                    'preparo il files Zip
                    If Directory.Exists(tmpPath & IN_NegoziNameFolder) Then
                        Directory.Delete(tmpPath & IN_NegoziNameFolder, True)
                    End If
                    Directory.CreateDirectory(tmpPath & IN_NegoziNameFolder)
                    Threading.Thread.Sleep(50)

                    ' Every listed file goes into one zip under its bare file name. A missing
                    ' source file makes creaZipFile throw, and the upload is skipped.
                    creaZipFile(tmpPath & IN_NegoziNameFolder & "\" & ZipName, LSTfiles)
                    ftp = New FTPclient(Me.mFilesFtpPath, Negozio.CodiceNegozio, Negozio.FTPPassword)

                    Dim FilesPath As String
                    ' Mirrors getFTPFiles: a server uploads to /IN/, which a client reads, and a
                    ' client uploads to /OUT/, which a server reads.
                    If chiamante = TipoChiamante.Server Then
                        FilesPath = "/IN/"
                    Else
                        FilesPath = "/OUT/"
                    End If
                    ' An upload failure returns False. The zip stays in the temp folder until the
                    ' next wipe.
                    If Not ftp.Upload(tmpPath & IN_NegoziNameFolder & "\" & ZipName, FilesPath & ZipName) Then
                        risultato = False
                    End If

                    ts.Complete()
                    Return risultato
                Catch ex As Exception
                    Throw New Exception("Eccezione nell'invio FTP del files.", ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Ottiene i files nel FTP InterfacePOS server
        ''' e li ritorna in un formato comprensibile in una 
        ''' List(Of String)
        ''' </summary>
        Public Function getFTPFiles(ByVal Negozio As NegoziManager.Negozio, _
                                    ByVal chiamante As TipoChiamante) As List(Of String)
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim FTPfileList, FTPFiles As FTPdirectory
                    Dim FilesPath As String
                    Dim lstStr As List(Of String) = New List(Of String)
                    Dim FTPFile As FTPfileInfo
                    Dim tmpPath As String

                    ' Progress uses six fixed steps, and steps 3 to 5 repeat for each remote file.
                    RaiseEvent OperazioneInCorso(1, 6)
                    ftp = New FTPclient(Me.mFilesFtpPath, Negozio.CodiceNegozio, Negozio.FTPPassword)

                    ' The shop's local folder is emptied first, so files from an earlier download
                    ' are lost even if this call fails later.
                    If Directory.Exists(mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio) Then
                        Directory.Delete(mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio, True)
                        Threading.Thread.Sleep(50)
                    End If
                    Directory.CreateDirectory(mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio)
                    Threading.Thread.Sleep(50)
                    ' Runs after the shop folder is recreated, so the other WorkingDir subfolders
                    ' exist for later processing.
                    controllaCartelleBase()

                    ' A server reads /OUT/, where clients upload, and a client reads /IN/, where
                    ' the server uploads.
                    If chiamante = TipoChiamante.Server Then
                        FilesPath = "/OUT/"
                    Else
                        FilesPath = "/IN/"
                    End If

                    RaiseEvent OperazioneInCorso(2, 6)
                    FTPfileList = ftp.ListDirectoryDetail(FilesPath)
                    FTPFiles = FTPfileList.GetFiles("")
                    For Each FTPFile In FTPFiles
                        ' A failed download returns Nothing at once. The scope is not completed,
                        ' files already fetched stay in the shop folder, and no completion event
                        ' is raised.
                        If Not ftp.Download(FTPFile.FullName, mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio & "\" & Path.GetFileName(FTPFile.Filename), True) Then
                            'operazione non riuscita
                            Return Nothing
                        End If
                        RaiseEvent OperazioneInCorso(3, 6)

                        'estraggo lo zipFile IN_Negozi
                        Dim tmpFileName = mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio & "\" & Path.GetFileName(FTPFile.Filename)
                        ' A zip is unpacked into the shared temp\IN_Negozi folder, which is wiped
                        ' for each zip, so only the current zip's contents are copied.
                        If Path.GetExtension(tmpFileName).ToLower = ".zip" Then
                            tmpPath = System.IO.Path.GetTempPath()
                            If Directory.Exists(tmpPath & IN_NegoziNameFolder) Then
                                Directory.Delete(tmpPath & IN_NegoziNameFolder, True)
                            End If
                            Directory.CreateDirectory(tmpPath & IN_NegoziNameFolder)
                            Threading.Thread.Sleep(50)
                            ' estraiZIPfile needs an empty destination, and the folder was just
                            ' recreated.
                            Me.estraiZIPfile(tmpFileName, tmpPath & IN_NegoziNameFolder)
                            RaiseEvent OperazioneInCorso(4, 6)

                            'sposto i files nella cartella 
                            'per il corretto processamento
                            Dim tmpDir As DirectoryInfo
                            Dim TmpFInfo() As FileInfo
                            Dim ZinfoTMP As FileInfo
                            tmpDir = New DirectoryInfo(tmpPath & IN_NegoziNameFolder)
                            TmpFInfo = tmpDir.GetFiles("*.*")
                            ' Only top-level extracted files are copied, and without overwrite. A
                            ' name already in the shop folder, for example from an earlier zip in
                            ' the same listing, makes File.Copy throw and the whole call fail.
                            For Each ZinfoTMP In TmpFInfo
                                File.Copy(ZinfoTMP.FullName, mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio & "\" & Path.GetFileNameWithoutExtension(ZinfoTMP.Name) & Path.GetExtension(ZinfoTMP.Name))
                                Threading.Thread.Sleep(50)
                                lstStr.Add(mFilesDstPath & "IN_Negozi\" & Negozio.CodiceNegozio & "\" & Path.GetFileNameWithoutExtension(ZinfoTMP.Name) & Path.GetExtension(ZinfoTMP.Name))
                            Next
                            ' Only the extracted files are listed. The downloaded zip is deleted
                            ' next, while a non-zip download is listed as it is.
                            RaiseEvent OperazioneInCorso(5, 6)

                            'cancello lo zipFile
                            File.Delete(tmpFileName)
                            Threading.Thread.Sleep(50)
                        Else
                            'se non e` un file zip rimane in queste cartelle x il processamento
                            lstStr.Add(tmpFileName)
                        End If
                    Next

                    ' Remote files are not removed here. delFTPFiles does that using the same
                    ' folder choice.
                    RaiseEvent OperazioneInCorso(6, 6)
                    ts.Complete()
                    RaiseEvent OperazioneCompletata()
                    Return lstStr
                Catch ex As Exception
                    Throw New Exception("Eccezione nella ricezione files dal server FTP.", ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Esegue la decompressione del tipo zipMode
        ''' e ne esegue l'estrazione in destPath
        ''' </summary>
        ''' <param name="fpath">Path del file compresso</param>
        ''' <param name="destPath">Path di destinazione</param>
        Private Sub estraiZIPfile(ByVal fpath As String, ByVal destPath As String)
            ' Joins the caller's transaction when one is active, so completing this inner scope
            ' alone commits nothing.
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim size As Integer
                    Dim data As Integer
                    ' VB array bounds are inclusive, so data1 holds 2049 bytes, while each read
                    ' uses only the first 2048.
                    size = 2048 'set the buffer size
                    Dim data1(size) As Byte 'set the byte array to that buffer size

                    ' The non-recursive Directory.Delete succeeds only on an empty folder. Every
                    ' caller passes a freshly created one, and a folder with content would make it
                    ' throw.
                    If Directory.Exists(destPath) Then
                        Directory.Delete(destPath)
                        Threading.Thread.Sleep(50)
                    End If
                    Directory.CreateDirectory(destPath)
                    Threading.Thread.Sleep(50)
                    Dim dirInfo As DirectoryInfo = New DirectoryInfo(destPath)

                    Dim s As Stream
                    Dim theEntry As ZipEntry
                    Dim outputStream As FileStream
                    ' Opens the archive for reading. It is closed only after every entry has been
                    ' written.
                    Dim zipMode As ZipFile = New ZipFile(fpath)
                    ' The trailing separator limits the prefix test below to paths inside this
                    ' folder. With a destination of C:\t\x, a resolved entry of C:\t\x2\a.xml
                    ' fails the test instead of passing.
                    Dim baseFullPath As String = Path.GetFullPath(destPath).TrimEnd("\"c, "/"c) & Path.DirectorySeparatorChar
                    ' Directory entries are skipped. Their folders appear when a file inside them
                    ' is written.
                    For Each theEntry In zipMode
                        If Not theEntry.IsDirectory Then
                            ' Entry names are resolved against the base folder. A name such as
                            ' ..\a.xml lands outside it and is skipped silently, with no error for
                            ' the caller.
                            Dim entryFullPath As String = Path.GetFullPath(Path.Combine(baseFullPath, theEntry.Name))
                            If Not entryFullPath.StartsWith(baseFullPath, StringComparison.OrdinalIgnoreCase) Then
                                Continue For
                            End If

                            s = zipMode.GetInputStream(theEntry)

                            ' Entries stored with a folder part get that folder created under the
                            ' base before their file is written.
                            If Path.GetDirectoryName(theEntry.Name) <> "" Then
                                Directory.CreateDirectory(Path.GetDirectoryName(entryFullPath))
                                Threading.Thread.Sleep(50)
                            End If

                            ' An older file at that path is deleted first, so the archive's
                            ' version replaces it.
                            If File.Exists(entryFullPath) Then
                                File.Delete(entryFullPath)
                                Threading.Thread.Sleep(50)
                            End If

                            outputStream = File.Open(entryFullPath, FileMode.Create)
                            ' Copies the entry in chunks of up to 2048 bytes until Read returns 0.
                            Do
                                data = s.Read(data1, 0, size)
                                If data > 0 Then outputStream.Write(data1, 0, data) Else Exit Do
                            Loop
                            outputStream.Close()
                            outputStream.Dispose()
                        End If
                    Next

                    theEntry = Nothing
                    s = Nothing
                    outputStream = Nothing
                    size = Nothing
                    data = Nothing
                    data1 = Nothing
                    dirInfo = Nothing
                    ' Closing the archive frees the zip file, so callers can delete it afterwards,
                    ' as getFTPFiles does.
                    zipMode.Close()
                    zipMode = Nothing

                    ts.Complete()
                Catch ex As Exception
                    Throw New Exception("Eccezione nell'estrazione dei files.", ex)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Crea uno zipfile nel percorso specificato con i files 
        ''' selezionati
        ''' </summary>
        ''' <param name="ZipFileName">Nome file di destinazione</param>
        ''' <param name="sourceFiles">Nomi dei file sorgenti</param>
        ''' <param name="LivelloCompressione">Valori accettabili 1-9 se null il valore e` 7</param>
        Public Sub creaZipFile(ByVal ZipFileName As String, ByVal sourceFiles As List(Of String), _
                               Optional ByVal LivelloCompressione As Integer = 7)
            ' Joins any ambient transaction like the other public methods.
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim ZipFiles As ZipOutputStream
                    Dim SourceStream As FileStream
                    Dim newEntry As ZipEntry
                    Dim buffer As Byte()
                    Dim datasize As Integer

                    ' File.Create replaces an existing zip of the same name.
                    ZipFiles = New ZipOutputStream(File.Create(ZipFileName))
                    ' One CRC object is reset per entry, updated as bytes are written, and stored
                    ' on the entry afterwards together with size and creation time.
                    Dim Crc As ICSharpCode.SharpZipLib.Checksum.Crc32 = New ICSharpCode.SharpZipLib.Checksum.Crc32()
                    ' The level is 7 unless the caller passes another value.
                    ZipFiles.SetLevel(LivelloCompressione)

                    For Each SourceFile As String In sourceFiles
                        ' Only the file name becomes the entry name, so folders are flattened and
                        ' two sources with the same name share one entry name.
                        newEntry = New ZipEntry(Path.GetFileName(SourceFile))
                        SourceStream = File.OpenRead(SourceFile)

                        ' 200000 bytes, allocated anew for each file.
                        buffer = New Byte(199999) {}
                        Crc.Reset()
                        ZipFiles.PutNextEntry(newEntry)

                        ' Reads until the position reaches the length. An empty file gives an
                        ' entry with no data and a zero CRC.
                        Do While SourceStream.Position < SourceStream.Length
                            datasize = SourceStream.Read(buffer, 0, buffer.Length)
                            ZipFiles.Write(buffer, 0, datasize)
                            Crc.Update(New ArraySegment(Of Byte)(buffer, 0, datasize))
                        Loop

                        newEntry.Crc = Crc.Value
                        newEntry.DateTime = File.GetCreationTime(SourceFile)
                        newEntry.Size = SourceStream.Length
                        SourceStream.Close()
                    Next

                    ' Finish writes the zip's closing directory before the stream is closed.
                    ZipFiles.Finish()
                    ZipFiles.Close()

                    ts.Complete()
                Catch ex As Exception
                    Throw New Exception("Eccezione nella creazione dei files.", ex)
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Returns False when Options.xml is found in the shop's FTP /IN/ folder, either as a plain
        ''' file or at the top of a zip there, and also when any download fails. Otherwise it
        ''' returns True, including for an empty folder. /IN/ is used whatever side calls.
        ''' </summary>
        Public Function possoEseguireEsportazioneRidotta(ByVal negozio As NegoziManager.Negozio) As Boolean
            Using ts As New TransactionScope(TransactionScopeOption.Required, SQLDatabase.objTO)
                Try
                    Dim FTPfileList, FTPFiles As FTPdirectory
                    Dim isExist As Boolean = True
                    Dim lstStr As List(Of String) = New List(Of String)
                    ftp = New FTPclient(Me.mFilesFtpPath, negozio.CodiceNegozio, negozio.FTPPassword)
                    ' The temp IN_Negozi folder is wiped first and shared with putFTPFiles and
                    ' getFTPFiles.
                    Dim tmpPath As String = System.IO.Path.GetTempPath() & IN_NegoziNameFolder
                    If Directory.Exists(tmpPath) Then
                        Directory.Delete(tmpPath, True)
                    End If
                    Directory.CreateDirectory(tmpPath)
                    Threading.Thread.Sleep(50)
                    Dim FilesPath As String = "/IN/"


                    FTPfileList = ftp.ListDirectoryDetail(FilesPath)
                    FTPFiles = FTPfileList.GetFiles("")
                    ' Every file is downloaded even after Options.xml has been found, because the
                    ' loop does not stop early.
                    For Each FTPFile As FTPfileInfo In FTPFiles
                        If Not ftp.Download(FTPFile.FullName, tmpPath & "\" & Path.GetFileName(FTPFile.Filename), True) Then
                            Return False
                        End If

                        'estraggo il file
                        Dim tmpFileName = tmpPath & "\" & Path.GetFileName(FTPFile.Filename)
                        ' A non-zip file counts only when its name is exactly Options.xml.
                        If Path.GetExtension(tmpFileName).ToLower = ".zip" Then
                            If Directory.Exists(tmpPath & "\zip") Then
                                Directory.Delete(tmpPath & "\zip", True)
                            End If
                            ' A fresh empty zip subfolder is made for each archive, as
                            ' estraiZIPfile requires.
                            Directory.CreateDirectory(tmpPath & "\zip")
                            Threading.Thread.Sleep(50)
                            estraiZIPfile(tmpFileName, tmpPath & "\zip")

                            Dim tmpDir As DirectoryInfo
                            Dim TmpFInfo() As FileInfo
                            tmpDir = New DirectoryInfo(tmpPath & "\zip")
                            ' Only the top level of the extracted zip is searched.
                            TmpFInfo = tmpDir.GetFiles("Options.xml")

                            If TmpFInfo.Count > 0 Then
                                isExist = False
                            End If

                            ' Empties the temp IN_Negozi folder, the downloaded zip and its
                            ' extraction, which the next file is downloaded into.
                            If Directory.Exists(tmpPath) Then
                                Directory.Delete(tmpPath, True)
                            End If
                            Directory.CreateDirectory(tmpPath)
                        ElseIf Path.GetFileName(tmpFileName) = "Options.xml" Then
                            'non devo effettuare l'esportazione ridotta
                            isExist = False
                        End If
                    Next

                    ts.Complete()
                    ' Also True when the folder holds only zips without Options.xml or only other
                    ' plain files.
                    Return isExist
                Catch ex As Exception
                    Throw New Exception("Eccezione nella verifica dei file nel server FTP.", ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' Reads the chosen XML file, with its inline schema, from the shop's IN_Negozi folder and
        ''' returns the first table. A missing file, any read error, or a file with no tables
        ''' returns Nothing, so callers must test for Nothing.
        ''' </summary>
        Public Function caricaDataTable(ByVal tipo As TipoDataTable, ByVal Negozio As Manager.NegoziManager.Negozio) As DataTable
            Dim DS As New DataSet

            Try
                DS.Clear()

                Select Case tipo
                    Case TipoDataTable.Insieme
                        DS.ReadXml(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Insieme.xml", XmlReadMode.ReadSchema)
                    Case TipoDataTable.Sconto
                        DS.ReadXml(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Sconto.xml", XmlReadMode.ReadSchema)
                    Case TipoDataTable.DesVar
                        DS.ReadXml(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\DesVar.xml", XmlReadMode.ReadSchema)
                    Case TipoDataTable.Negozi
                        DS.ReadXml(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Negozi.xml", XmlReadMode.ReadSchema)
                    Case TipoDataTable.Options
                        DS.ReadXml(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Options.xml", XmlReadMode.ReadSchema)
                End Select

                ' Only the first table is returned. Any further tables in the file are dropped.
                If DS.Tables.Count > 0 Then
                    Return DS.Tables(0)
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Deletes a fixed set of 15 import files from the shop's IN_Negozi folder. Other files
        ''' there, such as Insieme.xml or Sconto.xml, are left. File.Delete ignores a missing file,
        ''' but a missing shop folder throws.
        ''' </summary>
        Public Sub cancellaFilesImportazione(ByVal Negozio As NegoziManager.Negozio)
            Try
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\MarchiNegozio.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Articoli.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\BarCode.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\DesVar.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Giacenze.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Negozi.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Operatori.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Stagioni.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\PossessoriNegozi.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Scontrini.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Tirella.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Trasferimenti.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Spezzato.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\Options.xml")
                File.Delete(mFilesDstPath & "\IN_Negozi\" & Negozio.CodiceNegozio & "\MovInv.xml")
            Catch ex As Exception
                ' Logged and swallowed. A failure on one file skips all the deletions after it.
                MyLog.SystemError("FilesManager", "Errore in cancellazione file di importazione.", ex)
            End Try
        End Sub
#End Region
    End Class
End Namespace
