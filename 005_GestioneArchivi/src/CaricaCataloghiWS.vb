Imports DTG.Excel
Imports Gestione_Archivi.CataloghiWS
Imports Jointlib
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Public Class CaricaCataloghiWS

    Dim Wb As ExcelWorkbook
    Dim sheet As ExcelWorksheet
    Dim archivio As ArcCat
    Dim indiceCataloghi As ArcIndiceCat
    Dim DirCataloghi As String
    Dim nomeIndice As String = "IndiceWS.Viv"
    Dim caricato As Boolean


    ''' <summary>
    ''' Inizializza oggetto caricaCataloghi. Per i nomi delle variabili fare riferimento al file LeggimiI cataloghi.pdf
    ''' </summary>
    ''' <param name="DirC">Directory file catalogo</param>
    ''' <param name="volume">Versione database</param>
    ''' <param name="nomeFile">File excel da elaborare</param>
    Public Sub New(ByVal DirC As String, ByVal volume As String, ByVal nomeFile As String)

        Const cAzienda As Short = 5
        Const cImmagineAzienda As Short = 8 '# 2 colonne dopo l'azienda
        Const rTitolo As Short = 1 '# cella in basso a sinistra

        DirCataloghi = DirC

        ' Apro il file xlsx
        ExcelWorkbook.SetLicenseCode("YOUR-LICENSE-CODE")
        Wb = ExcelWorkbook.ReadXLSX(nomeFile)

        ' Imposto il numero delle schede
        archivio.nProdotti = Nschede

        '# Carico il titolo  1) Azienda e immagine azienda sono settate alla prima scheda
        settaScheda(0)
        archivio.azienda = cella(rTitolo, cAzienda)
        archivio.ImgAzienda = cella(rTitolo, cImmagineAzienda)
        caricaWS()
        If Not caricato Then Exit Sub
        archivio.versione = Today() & TimeOfDay() & volume
        Dim nomeCatalogo As String = archivio.azienda & "_WS.Vct"
        salvaCataloghi(nomeCatalogo, archivio.azienda, archivio.versione)
    End Sub


    Public Sub New(ByVal DirC As String)
        DirCataloghi = DirC
    End Sub


    ''' <summary>
    ''' Restituisce il valore della cella selezionata ROW COL sono base 1. Lavora su workshhet settate
    ''' </summary>
    Default Public Property cella(ByVal row As Short, ByVal col As Short) As Object
        Get
            cella = sheet.Cells(row - 1, col - 1).Value
        End Get
        Set(ByVal value As Object)

        End Set
    End Property


    ''' <summary>
    ''' restituisce il nome della scheda
    ''' </summary>
    Public Property NomeScheda() As Object
        Get
            NomeScheda = sheet.Name
        End Get
        Set(ByVal value As Object)

        End Set
    End Property


    Public Property Nschede() As Object
        Get
            Nschede = Wb.Worksheets.Count
        End Get
        Set(ByVal value As Object)

        End Set
    End Property


    Public Sub settaScheda(ByVal no As Short)
        sheet = Wb.Worksheets(no)
    End Sub


    ''' <summary>
    ''' Carica il catalogo WS. ATTENZIONE.. NON FUNZIONARE!!!!!!!
    ''' </summary>
    Public Sub caricaWS()

        Dim j As Short, ik As Short
        Const cNomePerno As Short = 5 '# esempio inserito in 05-E5
        Const cImgscarpa As Short = 5 '# 5 colonne a spalla
        Const rnPerniAutoforanti As Short = 4 '# non serve l'abbassamento di riga

        '# colonne con posizione fissa
        Const ccnome As Short = 1
        Const ccCods As Short = 2
        Const ccdiam As Short = 3
        Const ccLun As Short = 4
        Const ccLunCalcolo As Short = 5
        Const ccBase As Short = 6
        Const ccMyk As Short = 7
        Const ccfuk As Short = 8
        Const cctipo1 As Short = 9
        Const cctipo2 As Short = 10
        Const ccnsp As Short = 11

        '# offset di riga
        Const rOffset As Short = 10 '# i primi dati dei singoli perni iniziano dopo 10 righe

        '# colonne variabili
        Dim ccdsp As Short
        Const ccImgPerno As Short = 20
        Dim ri As String = ""

        Try
            'complessivamente gira sia sulle schede, sia sui perni autoforanti
            For index As Short = 0 To archivio.nProdotti - 1
                settaScheda(index) 'ora lavo sulla scheda index
                ri = NomeScheda()

                'inizio a caricare
                ReDim Preserve archivio.catalogo(index)

                '###########################################################################
                With archivio.catalogo(index)
                    .DenominazionePerni = cella(2, cNomePerno) '# legge sempre da c5
                    .Imgscarpa = cella(3, cImgscarpa) '# è nella scheda index
                    .nPerniAutoforanti = cella(rnPerniAutoforanti, cImgscarpa)
                    ReDim Preserve .PerniAutoforanti(.nPerniAutoforanti - 1)
                End With

                j = rOffset

                '###########################################################################
                For p = 0 To archivio.catalogo(index).nPerniAutoforanti - 1
                    ik = j + p '# offset riga

                    With archivio.catalogo(index).PerniAutoforanti(p)
                        .denominazione = cella(ik, ccnome) 'p+10 tiene conto degli offset di riga e delle intestazioni
                        .codice = cella(ik, ccCods)
                        .diametro = cella(ik, ccdiam)
                        .lunghezza = cella(ik, ccLun) '# per tutte le colonne fisse. IK è costante
                        .lunghezzaCalcolo = cella(ik, ccLunCalcolo)
                        .baseSupportata = cella(ik, ccBase)
                        .Myk = cella(ik, ccMyk)
                        .fuk = cella(ik, ccfuk)

                        .tipoMinAcciaioPenetrabile = New cls_S
                        .tipoMinAcciaioPenetrabile.parametri_classe(cella(ik, cctipo1))
                        .tipoMaxAcciaioPenetrabile = New cls_S
                        .tipoMaxAcciaioPenetrabile.parametri_classe(cella(ik, cctipo2))

                        'qui partono le colonne variabili
                        .noSpessoriPossibili = cella(ik, ccnsp) '# offset di riga = offset di praticità
                        ccdsp = ccnsp
                        ReDim .lame(.noSpessoriPossibili - 1)

                        For nspes = 0 To .noSpessoriPossibili - 1
                            ccdsp += 1 'ricorda d'incrementare le colonne variabili
                            .lame(nspes).spessore = cella(ik, ccdsp)
                            ccdsp += 1
                            .lame(nspes).noMassimo = cella(ik, ccdsp)
                        Next

                        ccdsp += 1
                        .imgPerno = cella(ik, ccImgPerno)
                    End With

                Next

            Next

            Wb = Nothing
            caricato = True
        Catch ex As Exception


            If (Err().Number = 13) Then
                MessageBox.Show("L'archivio viti non è caricabile. Un dato è inderito nel formato errato (cartella " & ri & ": riga = " & ik.ToString & " colonna = " & ccdsp.ToString & ")", "Errore",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("L'archivio viti non è caricabile. (problema in " & ri & ": riga = " & ik.ToString & "colonna = " & ccdsp.ToString & ")", "Errore",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Salva un catalogo di viti estraendolo dalla struttura cataloghi
    ''' </summary>
    Public Sub salvaCataloghi(ByVal nomeCatalogo As String, ByVal azienda As String, ByVal versione As String)

        Dim fs As New FileStream(DirCataloghi & nomeCatalogo, FileMode.Create)
        Dim formatter As New BinaryFormatter

        'scrive l'archivio su un file
        formatter.Serialize(fs, archivio)
        formatter.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs.Close()

        ' Carica Indice Cataloghi --------------------------------------------------------
        Try
            Using fs2 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
            Dim formatter2 As New BinaryFormatter
            indiceCataloghi = CType(formatter2.Deserialize(fs2), ArcIndiceCat)
            End Using
        Catch ex As FileNotFoundException

        Catch
            MessageBox.Show("L'indice dei cataloghi non è leggibile.", "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' scrivo il file indice --------------------------------------------------------
        With indiceCataloghi
            .nCat += 1
            ReDim Preserve .IndiceAziende(.nCat)
            ReDim Preserve .NomiFileCat(.nCat)
            ReDim Preserve .versione(.nCat)
            .IndiceAziende(.nCat) = azienda
            .NomiFileCat(.nCat) = nomeCatalogo
            .versione(.nCat) = versione
        End With

        Dim fs3 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim formatter3 As New BinaryFormatter
        formatter3.Serialize(fs3, indiceCataloghi)
        formatter3.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs3.Close()
        MessageBox.Show("Eseguito! Chiudere e rientrare per aggiornare l'archivio")

    End Sub

    ''' <summary>
    ''' Cancella il catalogo dall'indice.
    ''' </summary>
    ''' <param name="index">numero linguetta del catalaogo</param>
    Public Sub cancellaCatalogo(ByVal index As Short)

        ' Carica Indice Cataloghi --------------------------------------------------------
        Try
            Using fs2 As New FileStream(DirCataloghi & nomeIndice, FileMode.Open)
            Dim formatter2 As New BinaryFormatter
            indiceCataloghi = CType(formatter2.Deserialize(fs2), ArcIndiceCat)
            End Using
        Catch
            Return
        End Try

        ' scrivo il file indice --------------------------------------------------------
        Select Case index
            Case 0
                MessageBox.Show("Non esistono cataloghi da eliminare", "",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            Case indiceCataloghi.nCat
                'se è l'ultimo..
                With indiceCataloghi
                    .nCat -= 1
                    ReDim Preserve .IndiceAziende(.nCat)
                    ReDim Preserve .NomiFileCat(.nCat)
                    ReDim Preserve .versione(.nCat)

                End With
            Case Else
                For k = index To indiceCataloghi.nCat - 1
                    indiceCataloghi.IndiceAziende(k) = indiceCataloghi.IndiceAziende(k + 1)
                    indiceCataloghi.NomiFileCat(k) = indiceCataloghi.NomiFileCat(k + 1)
                    indiceCataloghi.versione(k) = indiceCataloghi.versione(k + 1)
                Next k

                With indiceCataloghi
                    .nCat -= 1
                    ReDim Preserve .IndiceAziende(.nCat)
                    ReDim Preserve .NomiFileCat(.nCat)
                    ReDim Preserve .versione(.nCat)
                End With
        End Select

        Dim fs3 As New FileStream(DirCataloghi & nomeIndice, FileMode.Create)
        Dim formatter3 As New BinaryFormatter
        formatter3.Serialize(fs3, indiceCataloghi)
        formatter3.AssemblyFormat = Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
        fs3.Close()

    End Sub

End Class
