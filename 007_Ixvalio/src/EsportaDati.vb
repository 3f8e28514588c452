Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

Namespace Global.EsportaDati

    ''' <summary>
    ''' Sollecitazioni di un nodo esportate dal programma del telaio: New(nomeFile) legge il file
    ''' (BinaryFormatter) in dati.
    ''' </summary>
    Public Class ClsEsporta

        ''' <summary>
        ''' Section kinds as stored by the exporter. The enum's order fixes the integer written to
        ''' the file.
        ''' </summary>
        Public Enum sezioni
            rett
            piena
            binata
        End Enum

        ''' <summary>
        ''' These structures are read back with BinaryFormatter, so their names, field types and
        ''' field order must match the exporting program, or Deserialize fails.
        ''' </summary>
        <Serializable()> Public Structure SollecitazioniNodo
            Public spX As Single
            Public spY As Single
            Public SfNormale As Single
            Public Momento As Single
            Public Taglio As Single
        End Structure

        <Serializable()> Public Structure SollecitazioniAsta
            Public Asta As Integer
            Public nodoIni As Integer
            Public nodoFin As Integer
            Public SfNormale As Single
            Public Momento As Single
            Public Taglio As Single
        End Structure

        <Serializable()> Public Structure SollecitazioniCombinazione
            Public combinazione As Integer
            Public caricoDominante As Short
            Public descrizioneCombinazione As String
            Public Rx As Single
            Public Ry As Single
            Public SollNodo As SollecitazioniNodo
            Public SollAsta() As SollecitazioniAsta         'da 1 a NumeroAste
        End Structure

        ''' <summary>
        ''' The diagram images travel inside the same serialized record as the numeric data.
        ''' </summary>
        <Serializable()> Public Structure DatiCompletiNodo
            Public NomeElemento As String
            Public nodo As Integer
            Public x As Single
            Public y As Single
            Public tipoSezione As sezioni
            Public base As Single
            Public altezza As Single
            Public distanzaElementi As Single
            Public NumElementi As Short
            Public IndiceClasseLegno As Short
            Public classeServizio As Short
            Public NumeroAste As Short
            Public nodoVinc As Integer
            Public NumeroCombinazioni As Short
            Public ImgN As Image
            Public ImgM As Image
            Public ImgT As Image
            Public SollecitazioniCombinazioni() As SollecitazioniCombinazione   'da 1 a NumeroCombinazioni
        End Structure

        ''' <summary>
        ''' If reading fails, this stays at its default: zeros, empty strings and Nothing arrays.
        ''' Code indexing SollecitazioniCombinazioni must allow for that.
        ''' </summary>
        Public dati As DatiCompletiNodo

        Public Sub New(ByVal nomeFile As String)
            Dim FileStreamLeggi As FileStream = Nothing
            Try
                ' FileMode.Open throws when the file does not exist, and the Catch below handles
                ' it.
                FileStreamLeggi = New FileStream(nomeFile, FileMode.Open)
                Dim formatter As New BinaryFormatter
                ' A file holding any other type raises an exception on the cast, which the same
                ' Catch handles.
                dati = CType(formatter.Deserialize(FileStreamLeggi), DatiCompletiNodo)
                FileStreamLeggi.Close()
            Catch
                If FileStreamLeggi IsNot Nothing Then FileStreamLeggi.Close()
                MessageBox.Show("Errore di lettura file -sollecitazioni-")
            End Try
        End Sub

    End Class

End Namespace
