' Spreads the Fx, Fy and Fz forces of the chosen restraint over the connectors of one candidate
' configuration, one side at a time, and declares the structures those calculations fill. Each
' calcolaEffetti method branches on the side's plane, walks that side's effect list for its force
' component and applies one rule per effect type. Direct shear or withdrawal is split evenly, an
' in-plane rotation spreads a moment through a polar-moment term, and an out-of-plane rotation
' spreads it along a single axis. Combinations the code rejects only raise a message. The modified
' DaticonfigurazioniValide is returned, so callers must keep the return value rather than rely on
' the argument. The remaining members handle UI control references, shallow cloning and reading
' spreadsheet cells.
Imports System.Math
Imports Utilità.Costanti
Imports Utilità
Imports Ixvalio.Calcoli_e_modelli
Imports Ixvalio.Calcoli_coppie_rotazioni
Imports Ixvalio.Calcoli_geometria_connessioni
Imports DTG
Imports Ixvalio.VerificaCalcestruzzo
Imports Ixvalio.Ritegni_caratteristiche
Imports Ixvalio.Ritegni_catalogo

Partial Public Class RitegniExc
    Implements ICloneable


    ''' <summary>
    ''' Calcola effetti Fx su ciascun lato in base alle impostazioni
    ''' </summary>
    Public Function calcolaEffettiFx(ByVal cc As DaticonfigurazioniValide, ByVal dati As PassaDatiCalcolo,
                                     ByVal lato As lati) As DaticonfigurazioniValide

        ' The plane comes from ritegno(IndexScelto), while the effect list and its count come from
        ' ritegnoSelezionato. Only xz and xy do any work. In calcolaEffettiFx the two branches are
        ' identical line for line, so a change to one must be copied to the other.
        Select Case Me.ritegno(IndexScelto).Lato(lato).pianoLato


            Case piani.xz

                Dim NoCon As Short = cc.nCon
                ' ReDim Preserve sizes connettore to exactly nCon entries (0 to nCon-1) and keeps
                ' existing values. Because it allocates a new array, the writes below reach the
                ' caller only through the returned cc.
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiXLato
                ' Effects are read 1-based, from 1 to NoEffettiXLato. Each effect applies its own
                ' share (aliquotaDaAssorbire) of Fx by the rule chosen for its type.
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiXLato(j).effetto
                        ' Fx is split evenly and scaled by the share, overwriting taglioDataglioX.
                        ' For example, Fx 1200 over 4 connectors with share 0.5 gives 150 on each.
                        ' Only wood assigns an angle: grain along x gives 0 and grain along y
                        ' gives PI/2. Grain along z breaks into the debugger.
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                Dim TaglioDa0 As Single = dati.Fx / NoCon
                                Dim TDTX As Single
                                Select Case dati.materialiLato(lato)
                                    Case materiali.legno
                                        Select Case dati.direzioneFibre
                                            Case direzioniFibre.x : TDTX = 0
                                            Case direzioniFibre.y : TDTX = PI / 2
                                            Case direzioniFibre.z : Debugger.Break()
                                        End Select
                                    Case materiali.ca
                                End Select
                                cc.connettore(i).taglioDataglioX = (TaglioDa0 * EffettoSuddiviso)
                                cc.connettore(i).angoloTDTX = TDTX
                            Next

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            ' Fx on this plane is not accepted as direct withdrawal. The user sees
                            ' a message and nothing is added to the connectors.
                            MessageBox.Show("Sollecitazione non corretta")

                        ' The moment is Fx times the Y lever between Grot and the effect's
                        ' rotation point. Each connector receives ((M*share)/Jprot.JP)*r, where r
                        ' is its distance from Grot. For example, Fx 1000 with lever 50 gives M
                        ' 50000; with share 1, JP 5000 and r 40, the connector gets 400. The +=
                        ' lets several effects, and any prior value, accumulate.
                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim dis As Single = Abs(cc.Grot.Y - ritegnoSelezionato.Lato(lato).EffettiXLato(j).pontoRotazione.Y)
                            Dim taglioDaMomento As Single = dati.Fx * dis
                            ' With a single connector, or with JP equal to 1, nothing is
                            ' distributed. Only connector 0 gets the fixed value 9999999,
                            ' replacing what it held. Or evaluates both operands.
                            If NoCon = 1 Or cc.Jprot.JP = 1 Then
                                cc.connettore(0).taglioDaMomentoX = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).taglioDaMomentoX += (taglioDaMomento * EffettoSuddiviso / cc.Jprot.JP * distanzaFRA(New Point(cc.connettore(i).coord.X, cc.connettore(i).coord.Y), New Point(cc.Grot.X, cc.Grot.Y)))
                                    Select Case dati.direzioneFibre
                                        ' The direction is Atan2 taken with the X offset as first
                                        ' argument and the Y offset as second, then passed through
                                        ' angoloPositivo. Grain along y adds PI/2 to it.
                                        Case direzioniFibre.x : cc.connettore(i).angoloTDMX = angoloPositivo(Atan2(cc.connettore(i).coord.X - cc.Grot.X, cc.connettore(i).coord.Y - cc.Grot.Y))
                                        Case direzioniFibre.y : cc.connettore(i).angoloTDMX = angoloPositivo(PI / 2 + Atan2(cc.connettore(i).coord.X - cc.Grot.X, cc.connettore(i).coord.Y - cc.Grot.Y))
                                        Case direzioniFibre.z : Debugger.Break()
                                    End Select
                                Next
                            End If

                        ' The lever is the absolute Z of the effect's rotation point. Each
                        ' connector receives (Estrazione0*share/JptorsY.JP) times its X offset
                        ' from GtorsY, since both points are built with Y set to 0. For example,
                        ' Fx 500 with Z 20 gives 10000; with JP 2000 and an offset of 30, the
                        ' connector gets 150.
                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano ' ESTRAZIONE DA ROTAZIONE FUORI PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiXLato(j).pontoRotazione.Z)
                            Dim Estrazione0 As Single = dati.Fx * dis
                            ' In this degenerate case the 9999999 goes into the general estrazione
                            ' field of connector 0, not into estrazioneX.
                            If NoCon = 1 Or cc.JptorsY.JP = 1 Then
                                cc.connettore(0).estrazione = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneX += (Estrazione0 * EffettoSuddiviso / cc.JptorsY.JP * distanzaFRA(New Point(cc.connettore(i).coord.X, 0), New Point(cc.GtorsY.X, 0)))
                                Next
                            End If
                    End Select

                Next

            ' The xy branch repeats the xz rules exactly, including the messages and the 9999999
            ' cases.
            Case piani.xy

                Dim NoCon As Short = cc.nCon
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiXLato
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiXLato(j).effetto
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                Dim TaglioDa0 As Single = dati.Fx / NoCon
                                Dim TDTX As Single
                                Select Case dati.materialiLato(lato)
                                    Case materiali.legno
                                        Select Case dati.direzioneFibre
                                            Case direzioniFibre.x : TDTX = 0
                                            Case direzioniFibre.y : TDTX = PI / 2
                                            Case direzioniFibre.z : Debugger.Break()
                                        End Select
                                    Case materiali.ca
                                End Select
                                cc.connettore(i).taglioDataglioX = (TaglioDa0 * EffettoSuddiviso)
                                cc.connettore(i).angoloTDTX = TDTX
                            Next

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim dis As Single = Abs(cc.Grot.Y - ritegnoSelezionato.Lato(lato).EffettiXLato(j).pontoRotazione.Y)
                            Dim taglioDaMomento As Single = dati.Fx * dis
                            If NoCon = 1 Or cc.Jprot.JP = 1 Then
                                cc.connettore(0).taglioDaMomentoX = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).taglioDaMomentoX += (taglioDaMomento * EffettoSuddiviso / cc.Jprot.JP * distanzaFRA(New Point(cc.connettore(i).coord.X, cc.connettore(i).coord.Y), New Point(cc.Grot.X, cc.Grot.Y)))
                                    Select Case dati.direzioneFibre
                                        Case direzioniFibre.x : cc.connettore(i).angoloTDMX = angoloPositivo(Atan2(cc.connettore(i).coord.X - cc.Grot.X, cc.connettore(i).coord.Y - cc.Grot.Y))
                                        Case direzioniFibre.y : cc.connettore(i).angoloTDMX = angoloPositivo(PI / 2 + Atan2(cc.connettore(i).coord.X - cc.Grot.X, cc.connettore(i).coord.Y - cc.Grot.Y))
                                        Case direzioniFibre.z : Debugger.Break()
                                    End Select
                                Next
                            End If

                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano ' ESTRAZIONE DA ROTAZIONE FUORI PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiXLato(j).aliquotaDaAssorbire
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiXLato(j).pontoRotazione.Z)
                            Dim Estrazione0 As Single = dati.Fx * dis
                            If NoCon = 1 Or cc.JptorsY.JP = 1 Then
                                cc.connettore(0).estrazione = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneX += (Estrazione0 * EffettoSuddiviso / cc.JptorsY.JP * distanzaFRA(New Point(cc.connettore(i).coord.X, 0), New Point(cc.GtorsY.X, 0)))
                                Next
                            End If
                    End Select

                Next

            ' The yz plane computes nothing and breaks into the debugger. cc comes back untouched,
            ' without even the ReDim.
            Case piani.yz
                Debugger.Break()
        End Select

        Return cc
    End Function

    ''' <summary>
    ''' Calcola effetti Fy su ciascun lato in base alle impostazioni
    ''' </summary>
    Public Function calcolaEffettiFy(ByVal cc As DaticonfigurazioniValide, ByVal dati As PassaDatiCalcolo,
                                     ByVal lato As lati) As DaticonfigurazioniValide

        ' For Fy, direct shear is accepted only on xy and direct withdrawal only on xz. In-plane
        ' rotation always produces the message. All out-of-plane terms use GtorsX and JptorsX and
        ' the connectors' Y offsets.
        Select Case Me.ritegno(IndexScelto).Lato(lato).pianoLato


            Case piani.xz

                Dim NoCon As Short = cc.nCon
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiYLato
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiYLato(j).effetto
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            ' Fy is split evenly and scaled by the share, overwriting estrazioneY.
                            ' For example, Fy 900 over 3 connectors with share 1 gives 300 each.
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiYLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                Dim estr = dati.Fy / NoCon
                                cc.connettore(i).estrazioneY = (estr * EffettoSuddiviso)
                            Next

                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiYLato(j).aliquotaDaAssorbire
                            ' On xz the lever is the Y distance between the effect's rotation
                            ' point and GtorsX. Each connector's Y coordinate is placed in the X
                            ' slot of a Point with 0, so distanzaFRA receives only the Y offset
                            ' from GtorsX.Y.
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiYLato(j).pontoRotazione.Y - cc.GtorsX.Y)
                            Dim Estrazione0 As Single = dati.Fy * dis
                            ' As in calcolaEffettiFx, the degenerate case writes 9999999 to the
                            ' general estrazione field of connector 0.
                            If NoCon = 1 Or cc.JptorsX.JP = 1 Then
                                cc.connettore(0).estrazione = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneY += (Estrazione0 * EffettoSuddiviso / cc.JptorsX.JP * distanzaFRA(New Point(cc.connettore(i).coord.Y, 0), New Point(cc.GtorsX.Y, 0)))
                                Next
                            End If
                    End Select

                Next

            Case piani.xy

                Dim NoCon As Short = cc.nCon
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiYLato
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiYLato(j).effetto
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiYLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                ' On xy, Fy shear uses the grain angles swapped relative to Fx:
                                ' grain along x gives PI/2 and grain along y gives 0. There is no
                                ' in-plane rotation term for Fy on this plane.
                                Dim TaglioDa0 As Single = dati.Fy / NoCon
                                Dim TDTY As Single
                                Select Case dati.materialiLato(lato)
                                    Case materiali.legno
                                        Select Case dati.direzioneFibre
                                            Case direzioniFibre.x : TDTY = PI / 2
                                            Case direzioniFibre.y : TDTY = 0
                                            Case direzioniFibre.z : Debugger.Break()
                                        End Select
                                    Case materiali.ca
                                End Select
                                cc.connettore(i).taglioDataglioY = (TaglioDa0 * EffettoSuddiviso)
                                cc.connettore(i).angoloTDTY = TDTY
                            Next

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano ' ESTRAZIONE DA ROTAZIONE FUORI PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiYLato(j).aliquotaDaAssorbire
                            ' On xy the lever is the absolute Z of the rotation point. The
                            ' distribution is the same Y-offset term used on xz.
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiYLato(j).pontoRotazione.Z)
                            Dim Estrazione0 As Single = dati.Fy * dis
                            If NoCon = 1 Or cc.JptorsX.JP = 1 Then
                                cc.connettore(0).estrazione = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneY += (Estrazione0 * EffettoSuddiviso / cc.JptorsX.JP * distanzaFRA(New Point(cc.connettore(i).coord.Y, 0), New Point(cc.GtorsX.Y, 0)))
                                Next
                            End If
                    End Select

                Next

            ' The yz plane computes nothing for Fy and breaks into the debugger.
            Case piani.yz
                Debugger.Break()
        End Select

        Return cc
    End Function

    ''' <summary>
    ''' Calcola effetti Fz agenti su ognu lato in base alle impostazioni
    ''' </summary>
    Public Function calcolaEffettiFz(ByVal cc As DaticonfigurazioniValide, ByVal dati As PassaDatiCalcolo,
                                     ByVal lato As lati) As DaticonfigurazioniValide

        ' For Fz, xz accepts direct shear into the Z components and xy accepts direct withdrawal
        ' into estrazioneZ. Both planes use GtorsX, JptorsX and the Y offsets for out-of-plane
        ' rotation.
        Select Case Me.ritegno(IndexScelto).Lato(lato).pianoLato


            Case piani.xz

                Dim NoCon As Short = cc.nCon
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiZLato
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiZLato(j).effetto
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiZLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                ' Fz is split evenly and scaled by the share, overwriting
                                ' taglioDataglioZ. The angle follows the Fy convention: grain
                                ' along x gives PI/2 and grain along y gives 0.
                                Dim TaglioDa0 As Single = dati.Fz / NoCon
                                Dim TDTZ As Single
                                Select Case dati.materialiLato(lato)
                                    Case materiali.legno
                                        Select Case dati.direzioneFibre
                                            Case direzioniFibre.x : TDTZ = PI / 2
                                            Case direzioniFibre.y : TDTZ = 0
                                            Case direzioniFibre.z : Debugger.Break()
                                        End Select
                                    Case materiali.ca
                                End Select
                                cc.connettore(i).taglioDataglioZ = (TaglioDa0 * EffettoSuddiviso)
                                cc.connettore(i).angoloTDTZ = TDTZ
                            Next

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano ' ESTRAZIONE DA ROTAZIONE FUORI PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiZLato(j).aliquotaDaAssorbire
                            ' On xz the lever is the absolute Z of the rotation point, and the
                            ' result accumulates into estrazioneZ.
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiZLato(j).pontoRotazione.Z)
                            Dim Estrazione0 As Single = dati.Fz * dis
                            ' In this case the 9999999 goes to the general estrazione field of
                            ' connector 0.
                            If NoCon = 1 Or cc.JptorsX.JP = 1 Then
                                cc.connettore(0).estrazione = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneZ += (Estrazione0 * EffettoSuddiviso / cc.JptorsX.JP * distanzaFRA(New Point(cc.connettore(i).coord.Y, 0), New Point(cc.GtorsX.Y, 0)))
                                Next
                            End If
                    End Select

                Next

            Case piani.xy

                Dim NoCon As Short = cc.nCon
                ReDim Preserve cc.connettore(NoCon - 1)
                Dim j As Integer, k As Integer = ritegnoSelezionato.Lato(lato).NoEffettiZLato
                For j = 1 To k ' MAX 3 effetti significativi
                    Select Case ritegnoSelezionato.Lato(lato).EffettiZLato(j).effetto
                        Case tipiEffetto.taglioDiretto ' TAGLIO DIRETTO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDiretta ' ESTRAZIONE DIRETTA
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiZLato(j).aliquotaDaAssorbire
                            Dim i As Short
                            For i = 0 To NoCon - 1
                                ' estrazioneZ is overwritten with Fz/NoCon*share. For example, Fz
                                ' 800 over 4 connectors with share 0.75 gives 150 each.
                                Dim estr = dati.Fz / NoCon
                                cc.connettore(i).estrazioneZ = (estr * EffettoSuddiviso)
                            Next

                        Case tipiEffetto.taglioDaRotazioneNelPiano ' TAGLIO DA ROTAZIONE NEL PIANO
                            MessageBox.Show("Sollecitazione non corretta")

                        Case tipiEffetto.estrazioneDaRotazioneFuoriPiano ' ESTRAZIONE DA ROTAZIONE FUORI PIANO
                            Dim EffettoSuddiviso As Single = ritegnoSelezionato.Lato(lato).EffettiZLato(j).aliquotaDaAssorbire
                            ' On xy the lever is the Y distance between the effect's rotation
                            ' point and GtorsX.
                            Dim dis As Single = Abs(ritegnoSelezionato.Lato(lato).EffettiZLato(j).pontoRotazione.Y - cc.GtorsX.Y)
                            Dim Estrazione0 As Single = dati.Fz * dis
                            If NoCon = 1 Or cc.JptorsX.JP = 1 Then
                                ' Unlike every other degenerate branch, this one writes 9999999
                                ' into estrazioneZ, not into estrazione.
                                cc.connettore(0).estrazioneZ = 9999999
                            Else
                                Dim i As Short
                                For i = 0 To NoCon - 1
                                    cc.connettore(i).estrazioneZ += (Estrazione0 * EffettoSuddiviso / cc.JptorsX.JP * distanzaFRA(New Point(cc.connettore(i).coord.Y, 0), New Point(cc.GtorsX.Y, 0)))
                                Next
                            End If
                    End Select

                Next

            Case piani.yz
                ' The yz plane computes nothing for Fz and breaks into the debugger.
                Debugger.Break()
        End Select

        Return cc
    End Function

    ''' <summary>
    ''' Clears the six control fields. ricaricaControlli restores comboCon, labelCon, ProgBar and
    ''' picCon, but leaves comboRit and listValid as Nothing.
    ''' </summary>
    Public Sub annullaControlli()
        comboRit = Nothing
        comboCon = Nothing
        labelCon = Nothing
        ProgBar = Nothing
        listValid = Nothing
        picCon = Nothing
    End Sub

    Public Sub ricaricaControlli(ByVal box1 As Object, ByVal box2 As Object, ByVal lbl1 As Object, ByVal lbl2 As Object,
                                 ByVal lbl3 As Object, ByVal lbl4 As Object, ByVal lbl5 As Object,
                                 ByVal pbc1 As PictureBox, ByVal pbc2 As PictureBox, ByVal pgb As Object)
        ' The arrays are rebuilt without Preserve, so earlier contents are dropped. They are
        ' 1-based: index 0 stays empty, comboCon and picCon hold 2 entries, and labelCon holds 5.
        ReDim comboCon(2)
        comboCon(1) = box1
        comboCon(2) = box2
        ReDim labelCon(5)
        labelCon(1) = lbl1
        labelCon(2) = lbl2
        labelCon(3) = lbl3
        labelCon(4) = lbl4
        labelCon(5) = lbl5
        ProgBar = pgb
        ReDim picCon(2)
        picCon(1) = pbc1
        picCon(2) = pbc2
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone copies fields shallowly, so arrays and reference-type fields stay shared
        ' between the original and the clone.
        Return MemberwiseClone()
    End Function

    ''' <summary>
    ''' Reads a sheet cell with 1-based row and col, shifted to the 0-based Cells indexer. variabile
    ''' only serves as a type hint and its own value is never returned. Set accepts a value and
    ''' discards it.
    ''' </summary>
    Default Public Property cella(ByVal sheet As DTG.Excel.ExcelWorksheet, ByVal row As Short, ByVal col As Short, ByVal variabile As Object) As Object
        Get
            Dim cellaFoglio As DTG.Excel.ExcelCell = sheet.Cells(row - 1, col - 1)
            Dim valore As Object
            ' Rich-text cells are read as their plain text; other cells return their raw Value.
            If cellaFoglio.RichString.Count = 0 Then
                valore = cellaFoglio.Value
            Else
                valore = cellaFoglio.RichString.ToString()
            End If
            ' Emptiness is tested after the read, so an empty cell yields "" whichever branch ran
            ' above.
            If cellaFoglio.IsEmpty Then valore = ""
            ' When variabile is numeric, and IsNumeric also accepts numeric strings such as "3",
            ' non-numeric text goes through TxtToSng. For example, a cell holding "2,5" becomes
            ' TxtToSng("2,5").
            If IsNumeric(variabile) Then
                If IsNumeric(valore) Then
                Else
                    valore = TxtToSng(CStr(valore))
                End If
            Else
                If IsNumeric(valore) Then
                    ' When the hint is not numeric, a numeric cell value is turned into text with
                    ' an empty format string. Text values pass through unchanged.
                    valore = Format(valore, "")
                Else
                End If
            End If
            Return valore
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    <Serializable()>
    Public Enum ClasseServ As Integer
        ''' <summary>
        ''' The values 1 to 3 are explicit, so conversion to Integer gives the class number itself.
        ''' </summary>
        classe1 = 1
        classe2 = 2
        classe3 = 3
    End Enum

    <Serializable()>
    Public Structure DatiEstesiConnettore
        Public indiciCon As Short
        ''' <summary>
        ''' coord is converted to Point pairs before any distance or angle is computed from it.
        ''' </summary>
        Public coord As Point
        Public taglioDataglio As Single
        Public taglioDataglioX As Single
        Public taglioDataglioY As Single
        Public taglioDataglioZ As Single
        Public angoloTDT As Single
        Public angoloTDTX As Single
        Public angoloTDTY As Single
        Public angoloTDTZ As Single
        Public taglioDaMomento As Single
        Public taglioDaMomentoX As Single
        Public taglioDaMomentoY As Single
        Public taglioDaMomentoZ As Single
        Public angoloTDM As Single
        Public angoloTDMX As Single
        Public angoloTDMY As Single
        Public angoloTDMZ As Single
        Public estrazione As Single
        Public estrazioneX As Single
        Public estrazioneY As Single
        Public estrazioneZ As Single
        Public taglioTotale As Single
        Public angoloTtot As Single
        Public tassoLavoroTaglio As Single
        Public tassoLavoroEstrazione As Single
        Public tassoLavoroCongiunto As Single
        Public valido As Boolean
        Public stringaValidità As String
        Public Koriz As Single
        Public Kvert As Single
        Public Keff As Single
        Public distDaG As Single
        Public angG As Single
        Public distAscMin As Single
        Public distOrdmin As Single
        Public distOrdmax As Single
        Public distMin As Single
    End Structure

    <Serializable()>
    Public Structure DaticonfigurazioneMax
        ''' <summary>
        ''' Pairs a full copy of one configuration, in Dati, with the governing values for a single
        ''' connector and its index.
        ''' </summary>
        Public caricata As Boolean
        Public Dati As DaticonfigurazioniValide
        Public TaglioDaTaglioConnettore As Single
        Public AngoloTaglioDaTaglioConnettore As Single
        Public TaglioDaMomentoConnettore As Single
        Public AngoloTaglioDaMomentoConnettore As Single
        Public TaglioMaxConnettore As Single
        Public EstrazioneMaxConnettore As Single
        '* Calcola la condizione più gravi sul connettore dalle 2 combinazioni 
        Public angoloTaglioConnettore As Single
        Public tassoLavoroTaglioConnettore As Single
        Public tassoLavoroEstrazioneConnettore As Single
        Public tassoLavoroCongiuntoConnettore As Single
        Public indiceConnettore As Short
        Public connettore As datiRitornoConnettori
    End Structure

    'LE VERIFICHE STANDARD SULL'EFFETTO DI TAGLIO E ESTRAZIONE NON SERVONO PIU': LO SI FA CONTROLLANDO I VALORI DEI MSEMBRI DI TAGLIO E DI ESTRAZIONE
    <Serializable()>
    Public Structure DatiVerificheMaxStd
        ''' <summary>
        ''' Resistances come as a raw and design pair for general, longitudinal and transverse shear
        ''' and for withdrawal, followed by three work ratios.
        ''' </summary>
        Public ResistenzaTaglio As Single
        Public ResistenzaDesignTaglio As Single
        Public ResistenzaTaglioLong As Single
        Public ResistenzaDesignTaglioLong As Single
        Public ResistenzaTaglioTrasv As Single
        Public ResistenzaDesignTaglioTrasv As Single
        Public ResistenzaEstrazione As Single
        Public ResistenzaDesignEstrazione As Single
        Public TassoLavoroTaglio As Single
        Public TassoLavoroEstrazione As Single
        Public TassoLavoroCongiunto As Single
    End Structure

    <Serializable()>
    Public Structure DaticonfigurazioniValide
        Public stringaCombinazione As String
        Public stringaErrore As String
        Public stringaReport As String
        Public valido As Boolean
        Public pianoLato As piani
        Public direzioneFibre As direzioniFibre
        Public TipoOrdinata As tipoBordo
        Public TipoAscissa As tipoBordo
        Public d As Single
        ''' <summary>
        ''' nCon sets the split divisor, the loop bounds and the array size. A value of 1 sends
        ''' rotation effects to the 9999999 branch.
        ''' </summary>
        Public nCon As Short
        Public connettore() As DatiEstesiConnettore
        ''' <summary>
        ''' Grot and Jprot serve the in-plane rotation from Fx. GtorsY and JptorsY serve the
        ''' out-of-plane rotation from Fx. GtorsX and JptorsX serve the out-of-plane rotations from
        ''' Fy and Fz. A JP equal to 1 is treated as degenerate.
        ''' </summary>
        Public Grot As punto
        Public GtorsY As punto
        Public GtorsX As punto
        Public Jprot As datiJP
        Public JptorsY As datiJP
        Public JptorsX As datiJP
        Public xmax As Single
        Public xmin As Single
        Public ymax As Single
        Public ymin As Single
        Public tipoInsieme As tipoInsiemeConnettori
        Public neffTot As Single
        Public nFile As Short
        Public Fila() As dati_fila
        Public nColonne As Short
        Public Colonna() As dati_colonna
        Public dminSuFile As Single
        Public dmaxSuFile As Single
        Public dminSuCol As Single
        Public dmaxSuCol As Single
        Public iFile As Single
        Public iColonne As Single
        Public dTesta As Single
        Public dBordoInf As Single
        Public dBordoSup As Single
    End Structure

    <Serializable()>
    Public Structure Daticonnettore
        Public XYforilato As Point
        Public distanzaParallDa() As Single
        Public distanzaPerpDa() As Single
        Public distanzaBordoDirezPositiva As Single
        Public distanzaBordoDirezNegativa As Single
        Public distanzaTestaDirezPositiva As Single
        Public distanzaTestaDirezNegativa As Single
        Public flagSfalsato() As Single
    End Structure

End Class
