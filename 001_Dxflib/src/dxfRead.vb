Imports System.IO

''' <summary>
''' Legge da un file DXF ASCII la sezione ENTITIES: polilinee (POLYLINE/VERTEX e LWPOLYLINE),
''' linee, cerchi e testi, ciascuno col suo layer. È il sottoinsieme che scrive DxfWrite.
''' Gli array delle entità partono da 1.
''' </summary>
Public Class dxfRead

    Public Structure punto
        Dim x As Single
        Dim y As Single
        Dim z As Single
    End Structure
    Public Structure polilinea
        Dim lati As Short
        Dim layer As String
        Dim z As Single
        Dim ini() As punto
    End Structure
    Public Structure linea
        Dim ini As punto
        Dim fin As punto
        Dim layer As String
    End Structure
    Public Structure cerchio
        Dim Raggio As Single
        Dim layer As String
        Dim cen As punto
    End Structure
    Public Structure testo
        Dim valore As String
        Dim layer As String
        Dim ins As punto
        Dim altezza As Single
    End Structure
    Public Structure entitàDXF
        Dim npolilinee As Short
        Dim Polilinee() As polilinea
        Dim nlinee As Short
        Dim linee() As linea
        Dim ncerchi As Short
        Dim Cerchi() As cerchio
        Dim nstringhe As Short
        Dim Stringhe() As testo
    End Structure

    Public entità As entitàDXF
    ''' <summary>
    ''' Vero se il file si può aprire in lettura.
    ''' </summary>
    Public apribile As Boolean
    ''' <summary>
    ''' Path kept for `apriFile`, which `Apri` calls again, so the file is reopened at every read.
    ''' </summary>
    Private percorso As String
    Private condiviso As Boolean

    ''' <summary>
    ''' condiviso: il file si legge anche se un'altra applicazione lo tiene aperto in scrittura.
    ''' </summary>
    Public Sub New(ByVal percorso_ As String, Optional ByVal condiviso_ As Boolean = True)
        ' The constructor opens the file once and closes it at once, only to set `apribile`;
        ' `Apri` does not consult that flag and opens the file anew.
        percorso = percorso_
        condiviso = condiviso_
        ' Any exception from opening (missing file, denied access, sharing conflict) is caught and
        ' leaves `apribile` False.
        Try
            apriFile().Close()
            apribile = True
        Catch
            apribile = False
        End Try
    End Sub

    Private Function apriFile() As FileStream
        ' With `FileShare.ReadWrite` the open succeeds even while another process holds the file
        ' open for writing; with `FileShare.Read` such a process makes the open fail.
        Return New FileStream(percorso, FileMode.Open, FileAccess.Read, If(condiviso, FileShare.ReadWrite, FileShare.Read))
    End Function

    ''' <summary>
    ''' Legge il file a coppie codice/valore; conta solo le entità della sezione ENTITIES.
    ''' </summary>
    Public Sub Apri()
        ' All lines are read and trimmed before parsing, so that group codes and values can be
        ' taken by index in pairs; trimming strips the padding DXF puts around codes.
        Dim righe As New List(Of String)
        Using sr As New StreamReader(apriFile())
            Do Until sr.EndOfStream
                righe.Add(sr.ReadLine.Trim)
            Loop
        End Using
        ' Each call replaces the whole entity set, so a second `Apri` does not add to the first
        ' read's entities.
        entità = New entitàDXF
        With entità
            ' Slot 0 of every array is created empty and stays unused: counters are raised before
            ' each new entity is stored, so entity n lives at index n.
            ReDim .Polilinee(0), .linee(0), .Cerchi(0), .Stringhe(0)
            Dim tipo As String = "", sezione As String = ""
            ' Lines are taken two at a time, code then value; with an odd number of lines the last
            ' one is ignored. For lines "0","LINE","8","A", i = 0 gives code 0 / LINE and i = 2
            ' gives code 8 / layer A.
            For i As Integer = 0 To righe.Count - 2 Step 2
                ' `Val` reads a non-numeric line as 0, so such a line is treated as code 0 and
                ' starts a new entity type.
                Dim codice As Integer = CInt(Val(righe(i)))
                Dim valore As String = righe(i + 1)
                ' The numeric value is computed for every pair; for text values `Val` gives the
                ' leading number or 0, and only numeric codes use it.
                Dim v As Single = CSng(Val(valore))
                ' Code 0 always updates `tipo`, even outside ENTITIES, so that "SECTION" is seen
                ' and the next code 2 can name the section.
                If codice = 0 Then
                    tipo = valore
                    If sezione <> "ENTITIES" Then Continue For
                    Select Case tipo
                        Case "LINE"
                            ' Counter first, then the array grows to that index, so the fields
                            ' that follow go to the entity just added.
                            .nlinee += 1S : ReDim Preserve .linee(.nlinee)
                        Case "CIRCLE"
                            .ncerchi += 1S : ReDim Preserve .Cerchi(.ncerchi)
                        Case "TEXT"
                            .nstringhe += 1S : ReDim Preserve .Stringhe(.nstringhe)
                        Case "POLYLINE", "LWPOLYLINE"
                            .npolilinee += 1S : ReDim Preserve .Polilinee(.npolilinee)
                            ' A new polyline starts with its own `ini(0)`, and `lati` = 0 from the
                            ' default element, so its points also start at index 1.
                            ReDim .Polilinee(.npolilinee).ini(0)
                        Case "VERTEX"
                            ' A VERTEX adds a point to the most recent polyline; its coordinates
                            ' come in the pairs that follow.
                            With .Polilinee(.npolilinee)
                                .lati += 1S : ReDim Preserve .ini(.lati)
                            End With
                    End Select
                ElseIf tipo = "SECTION" And codice = 2 Then
                    sezione = valore
                ElseIf sezione = "ENTITIES" Then
                    Select Case tipo
                        Case "LINE"
                            With .linee(.nlinee)
                                Select Case codice
                                    Case 8 : .layer = valore
                                    Case 10 : .ini.x = v
                                    Case 20 : .ini.y = v
                                    Case 30 : .ini.z = v
                                    Case 11 : .fin.x = v
                                    Case 21 : .fin.y = v
                                    Case 31 : .fin.z = v
                                End Select
                            End With
                        Case "CIRCLE"
                            With .Cerchi(.ncerchi)
                                Select Case codice
                                    Case 8 : .layer = valore
                                    Case 10 : .cen.x = v
                                    Case 20 : .cen.y = v
                                    Case 30 : .cen.z = v
                                    Case 40 : .Raggio = v
                                End Select
                            End With
                        Case "TEXT"
                            With .Stringhe(.nstringhe)
                                Select Case codice
                                    Case 8 : .layer = valore
                                    Case 10 : .ins.x = v
                                    Case 20 : .ins.y = v
                                    Case 30 : .ins.z = v
                                    Case 40 : .altezza = v
                                    Case 1 : .valore = valore
                                End Select
                            End With
                        ' The header of a POLYLINE, each of its VERTEX records and an LWPOLYLINE
                        ' all write into the last polyline; other types in the section, such as
                        ' SEQEND, fall through and are ignored.
                        Case "POLYLINE", "LWPOLYLINE", "VERTEX"
                            ' POLYLINE: layer ed elevazione (30) nell'intestazione, punti nei VERTEX;
                            ' LWPOLYLINE: elevazione 38 e un punto nuovo a ogni codice 10
                            With .Polilinee(.npolilinee)
                                ' Each code 10 opens a new point before storing x, so the 20 after
                                ' it fills the same point: 10=1, 20=2, 10=3, 20=4 give `lati` = 2,
                                ' `ini(1)` = (1,2), `ini(2)` = (3,4).
                                If tipo = "LWPOLYLINE" And codice = 10 Then .lati += 1S : ReDim Preserve .ini(.lati)
                                Select Case codice
                                    ' A VERTEX's own layer is ignored, so the polyline keeps the
                                    ' layer of its header.
                                    Case 8 : If tipo <> "VERTEX" Then .layer = valore
                                    Case 38 : .z = v
                                    ' In a POLYLINE header, code 30 is the elevation of the whole
                                    ' polyline; in a VERTEX (or an LWPOLYLINE) it is the z of the
                                    ' current point.
                                    Case 30 : If tipo = "POLYLINE" Then .z = v Else .ini(.lati).z = v
                                    ' The x/y written in a POLYLINE header are not stored as
                                    ' points; only VERTEX and LWPOLYLINE coordinates become
                                    ' points.
                                    Case 10 : If tipo <> "POLYLINE" Then .ini(.lati).x = v
                                    Case 20 : If tipo <> "POLYLINE" Then .ini(.lati).y = v
                                End Select
                            End With
                    End Select
                End If
            Next
        End With
    End Sub

End Class
