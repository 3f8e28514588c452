Imports System.IO.Directory
Imports System.IO.Path
Imports Dichiarazioni
Imports ModCalc
Imports System.Math

Module GestioneGiunto

    ''' <summary>
    ''' Builds a new InputGiunto from the form's text boxes, the two timber parameter sets and the
    ''' module-level values ferramentaGiunto, TmpGconnettori and TmpGanima. When GIUNTOglobale
    ''' already holds a loaded geometry, that geometry is reused instead of building the connector
    ''' grid from the form. Every number passes through TxtToSng, so empty or invalid text gives
    ''' whatever that helper returns.
    ''' </summary>
    Public Function geometriaConnettori(ByVal scheda As FormJoint, ByVal legno1 As ParametriLegno_EN14080_EN14081, ByVal legno2 As ParametriLegno_EN14080_EN14081) As Processi_calcolo.InputGiunto
        Dim tmpInput As New Processi_calcolo.InputGiunto

        tmpInput.tipoConnettore = ferramentaGiunto

        tmpInput.GLegno1 = legno1
        tmpInput.GLegno2 = legno2
        tmpInput.GFconnessioni = TmpGconnettori
        tmpInput.GFanima = TmpGanima

        tmpInput.Gb = TxtToSng(scheda.txt_G1b.Text)
        tmpInput.Gh = TxtToSng(scheda.txt_G1h.Text)
        tmpInput.Gb1 = TxtToSng(scheda.txt_G2b.Text)
        tmpInput.Gh1 = TxtToSng(scheda.txt_G2h.Text)

        tmpInput.GKcritC = TxtToSng(scheda.txt_GKcritC.Text)
        tmpInput.GKcritM = TxtToSng(scheda.txt_GKcritM.Text)
        tmpInput.GKcritC1 = TxtToSng(scheda.txt_GKcritC1.Text)
        tmpInput.GKcritM1 = TxtToSng(scheda.txt_GKcritM1.Text)

        tmpInput.Gsa = TxtToSng(scheda.txt_G3sa.Text)
        tmpInput.Gha = TxtToSng(scheda.txt_G3ha.Text)
        tmpInput.Gss = TxtToSng(scheda.txt_G4ss.Text)
        tmpInput.Gsf = TxtToSng(scheda.txt_G4sf.Text)
        tmpInput.GdC = TxtToSng(scheda.txt_G5d.Text)
        tmpInput.Glc = TxtToSng(scheda.txt_G5l.Text)

        tmpInput.Gdr = TxtToSng(scheda.txt_G6dr.Text)
        ' Connector length depends on the fastener type. For PernoAcciaio it is Glc itself.
        ' Otherwise Glc is taken off Gb twice, so Gb 160 and Glc 20 give Lconnettore 120, and only
        ' this branch sets Lincasso and Drndella.
        If tmpInput.tipoConnettore = tipoFerramenta.PernoAcciaio Then
            tmpInput.geometriaConnessioni.Lconnettore = tmpInput.Glc
        Else
            tmpInput.geometriaConnessioni.Lconnettore = tmpInput.Gb - (tmpInput.Glc * 2)
            tmpInput.geometriaConnessioni.Lincasso = tmpInput.Glc
            tmpInput.geometriaConnessioni.Drndella = tmpInput.Gdr
        End If

        If Not (GIUNTOglobale.geometriaCaricata) Then
            tmpInput.GncC = TxtToSng(scheda.txt_Gnc.Text)
            tmpInput.GdcC = TxtToSng(scheda.txt_Gdc.Text)
            tmpInput.GnfC = TxtToSng(scheda.txt_Gnf.Text)
            tmpInput.GdfC = TxtToSng(scheda.txt_Gdf.Text)
            tmpInput.GdtC = TxtToSng(scheda.txt_Gdt.Text)
            tmpInput.GdbC = TxtToSng(scheda.txt_Gdb.Text)

            Dim dati_buoni As Boolean = True

            ' The GdbC read from the form is overwritten here so that the rows are centred in Gh.
            ' For example, Gh 400, GnfC 3 and GdfC 100 give (400 - 2*100)/2 = 100 on each side. A
            ' non-positive Gh, GdfC or GnfC rejects the data.
            If tmpInput.Gh > 0 And tmpInput.GdfC > 0 And tmpInput.GnfC > 0 Then
                tmpInput.GdbC = (tmpInput.Gh - (tmpInput.GnfC - 1I) * tmpInput.GdfC) / 2
            Else
                dati_buoni = False
            End If
            ' A zero in GncC, GdcC or GdtC also rejects the data. Rejected data skips everything
            ' below, so geometriaConnessioni keeps its defaults and GIUNTOglobale.imgConn is left
            ' unchanged.
            If tmpInput.GncC * tmpInput.GdcC * tmpInput.GdtC = 0I Then dati_buoni = False

            ' CALCOLO E MEMORIZZAZIONE DELLE GEOMETRIE DEGLI INSIEMI DI CONNESSIONE
            Dim Ni As Short = 0
            If dati_buoni Then
                tmpInput.geometriaConnessioni.numero = tmpInput.GnfC * tmpInput.GncC
                ' ReDim gives indices 0..numero and the loops fill 1..numero row by row, so
                ' element 0 stays empty. Ni counts 1, 2, 3… across columns and then rows.
                ReDim tmpInput.geometriaConnessioni.connettore(tmpInput.geometriaConnessioni.numero)

                For ji As Single = 1 To tmpInput.GnfC
                    For jj As Single = 1 To tmpInput.GncC
                        Ni = Ni + 1S
                        tmpInput.geometriaConnessioni.connettore(Ni).numero = Ni
                        ' Y starts at -Gh/2 + GdbC and grows by GdfC for each row. X is negative:
                        ' it starts at -GdtC and moves a further GdcC for each column, so GdtC 50,
                        ' GdcC 80 and column 2 give X = -130.
                        tmpInput.geometriaConnessioni.connettore(Ni).xy.Y = -tmpInput.Gh / 2 + tmpInput.GdbC + tmpInput.GdfC * (ji - 1I)
                        tmpInput.geometriaConnessioni.connettore(Ni).xy.X = -(tmpInput.GdtC + tmpInput.GdcC * (jj - 1I))
                    Next
                Next

                tmpInput.geometriaConnessioni.d = tmpInput.GdC
                tmpInput.geometriaConnessioni.tipo = tmpInput.tipoConnettore
                tmpInput.geometriaConnessioni.dBordoInf = tmpInput.GdbC
                tmpInput.geometriaConnessioni.dBordoSup = tmpInput.GdbC
                tmpInput.geometriaConnessioni.dTesta = tmpInput.GdtC
                tmpInput.geometriaConnessioni.iFile = tmpInput.GdfC
                tmpInput.geometriaConnessioni.iColonne = tmpInput.GdcC

                ' CALCOLO LE CARATTERISTICHE GEOMETRICHE GLOBALI DELLA CONNESSIONE
                tmpInput.geometriaConnessioni = definisceCaratteristicheInsiemeConnessione(tmpInput.geometriaConnessioni, tmpInput.Gh)

                'ORA USO LA NUOVA ROUTINE
                Dim imgConn As Image
                imgConn = New Bitmap(300, 150)

                Dim GR As Graphics = Graphics.FromImage(imgConn)
                Dim Scorrimento As Single

                ' The scale takes the tighter of 3000/Gh and 4000/|xmin| and then divides by 1.2.
                ' For example, Gh 400 gives 7.5 and xmin -200 gives 20, so Scorrimento is 7.5/1.2
                ' = 6.25.
                Scorrimento = Min(3000 / tmpInput.Gh, System.Math.Abs(4000 / tmpInput.geometriaConnessioni.xmin)) / 1.2
                buffer.spostamentoAsseX = 2500        ' è la distanza del baricentro della giunzione partendo dal baricebntro della trave
                buffer.spostamentoAsseY = -1500       ' è la distanza del baricentro della giunzione partendo dal baricebntro della trave

                Dim DdiDistanza As Single = imgConn.Width * Scorrimento / Wdis
                ' The margin is 10% of the 300-pixel bitmap, i.e. 30, held as a Short.
                Dim margine As Short = imgConn.Width * 0.1

                ' The horizontal offset combines xmin, the margin converted through DdiDistanza,
                ' and 2500/Scorrimento, which uses the same 2500 set in spostamentoAsseX. It is
                ' then rescaled by DdiDistanza*Scorrimento, while Dy stays 0.
                buffer.Dx = -(tmpInput.geometriaConnessioni.xmin - margine / DdiDistanza + 2500 / Scorrimento) * DdiDistanza * Scorrimento
                buffer.Dy = 0
                buffer.Htrave = tmpInput.Gh


                'DISEGNO SOLO LE CONNESSIONI
                GR = graficaConnessioniGlobali(GR, imgConn.Width, imgConn.Height, Scorrimento, buffer, False, 0, 0, 0, 0, tmpInput.geometriaConnessioni)
                ' Only the Graphics returned by graficaConnessioniGlobali is disposed; the bitmap
                ' it drew on survives and is stored next in GIUNTOglobale.imgConn.
                GR.Dispose()

                ' IMMAGINE DEL GIUNTO
                GIUNTOglobale.imgConn = imgConn

            End If
        Else
            ' In the loaded-geometry branch the form's connector fields are ignored. The Gxx
            ' spacing and count values are copied back from the stored structure so tmpInput
            ' agrees with it, and no image is redrawn.
            tmpInput.geometriaConnessioni = GIUNTOglobale.geometriaConnessioni
            tmpInput.GdbC = tmpInput.geometriaConnessioni.dBordoInf
            tmpInput.GdbC = tmpInput.geometriaConnessioni.dBordoSup
            tmpInput.GdtC = tmpInput.geometriaConnessioni.dTesta
            tmpInput.GnfC = tmpInput.geometriaConnessioni.nFile
            tmpInput.GdfC = tmpInput.geometriaConnessioni.iFile
            tmpInput.GncC = tmpInput.geometriaConnessioni.nColonne
            tmpInput.GdcC = tmpInput.geometriaConnessioni.iColonne
        End If

        Return tmpInput
    End Function



End Module
