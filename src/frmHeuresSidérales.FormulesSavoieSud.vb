Option Explicit On
Partial Public Class frmHeuresSidérales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills DS (text) and DssS (numbers) with one hour line per hour for 24 hours. Each line is
    ''' built from two projected points, ordered left to right, split by the sign of its slope,
    ''' clipped to the frame edges and cleared when it falls outside.
    ''' </summary>
    Private Sub FormulesSavoieSud()
        '
        'Ces formules ont été calculées préalablement par Maple 14 
        '
        Dim RD As Double
        Dim i As Integer
        Dim INCSD As Integer
        Dim z1 As Double
        Dim HL As String
        Dim NumHeure, HeureLue As Double
        Dim xtempP, ytempP As Double
        Dim xtempPP, ytempPP As Double
        Dim IDX, IDY As Double
        Dim RDx, RDy As Double
        Dim w, p00, p01, p10, p11 As Double
        Dim T11, T12 As Double
        Dim yo01, xxo01, yyo01, xxo02, yyo02 As Double
        '
        ' Remarque,
        ' La droite polaire est décalée de 90° par rapport à la droite de l'horizon.
        '
        'Formule pour le gréement Sud
        '
        'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
        '   DROITE POLAIRE  (dérivées de la droite de l'horizon)
        '
        '   Cf. Reliure Blanche page 1/3 Formules (3)
        '
        '   Le paramètre Γ est la déclinaison, rad
        '   Le paramètre ω est l'heure locale lue sur la montre (ou l'option$, ou le planetaire)
        '
        If Déclinaison < 0 Then : z1 = RécupDécli
        End If
        ' Only the sign of Déclinaison chooses the sign of z1. When it is exactly 0, z1 keeps its
        ' initial 0, so sinAlphaΓ is 0 and cosAlphaΓ is 1.
        If Déclinaison > 0 Then : z1 = -RécupDécli
        End If
        Dim sinAlphaΓ = Math.Sin(z1)
        Dim cosAlphaΓ = Math.Cos(z1)
        Dim tanPhiΦ = Math.Tan(JP_DECE * JP_GR)
        '
        'HL = heure locale octave affichée sur la montre chaque jour
        '
        'RD = heure affichée, en octaves décimales
        '
        ' Constantes propres au gréement
        '
        Dim DsS01, DsS02 As Double '                 ' laisser en double

        ' ************************************************************
        '
        ' Calcul  DROITE POLAIRE   DsS01 =  DsS00
        '
        ' *************************************************************
        ' 
        'Courbes déclinantes
        '**********************************************************************************
        '
        DsS01 = 3.6651914291880883
        ' Both angles are the same for every hour; the line through the two resulting points is
        ' what gets clipped to the frame.
        DsS02 = 1.9198621771937605
        ' upDS is both the array bound and the loop count; with 24, the loop covers NumHeure 0 to
        ' 23.
        upDS = 24
        NumHeure = 0
        ' ReDim without Preserve replaces both arrays, so every call starts from fresh rows,
        ' indices 0 to 24.
        ReDim DS(upDS)
        ReDim DssS(upDS)

        For i = 1 To upDS
            '
            RD = NumHeure * 15 * JP_DDR

            ' Two points of the same hour line are computed, one for the angle DsS01 and one for
            ' DsS02. The hour angle RD advances 15° per hour, so NumHeure 6 gives 90°, about
            ' 1.5708 rad.
            RDx = sinAlphaΓ * Math.Sin(RD - DsS01) + SinLat * cosAlphaΓ * Math.Cos(RD - DsS01) - CosLat * cosAlphaΓ * tanPhiΦ * Math.Sin(DsS01)
            RDy = cosAlphaΓ * Math.Sin(RD - DsS01) - SinLat * sinAlphaΓ * Math.Cos(RD - DsS01) + CosLat * sinAlphaΓ * tanPhiΦ * Math.Sin(DsS01)
            w = -CosLat * Math.Cos(RD - DsS01) - SinLat * tanPhiΦ * Math.Sin(DsS01)
            ' Each point is the ratio of two components, scaled by Sd and shifted to the origin
            ' SDx, SDy. When RDx is 0 the Double division gives an infinite or NaN coordinate
            ' rather than an exception.
            xtempP = Sd * (RDy / RDx) + SDx
            ytempP = Sd * (w / RDx) + SDy
            'p00 contient x00  et ytempP contient yo0 à ajouter à SDx et SDy

            IDx = sinAlphaΓ * Math.Sin(RD - DsS02) + SinLat * cosAlphaΓ * Math.Cos(RD - DsS02) - CosLat * cosAlphaΓ * tanPhiΦ * Math.Sin(DsS02)
            IDy = cosAlphaΓ * Math.Sin(RD - DsS02) - SinLat * sinAlphaΓ * Math.Cos(RD - DsS02) + CosLat * sinAlphaΓ * tanPhiΦ * Math.Sin(DsS02)
            w = -CosLat * Math.Cos(RD - DsS02) - SinLat * tanPhiΦ * Math.Sin(DsS02)
            xtempPP = Sd * (IDy / IDx) + SDx
            ytempPP = Sd * (w / IDx) + SDy
            'xtempP et ytempP contiennent xd0 ET yd0    '

            p01 = xtempPP - xtempP ' px01  correspond à la longueur du segment segment correspondant à 05h ou 06h du matin sur la montre
            p11 = ytempPP - ytempP ' py01

            ' These two swaps put the first point at the smaller x, so p01 is never negative
            ' afterwards. Only the sign of p11 then picks between the rising and the falling
            ' branch below.
            If p01 <= 0 And p11 <= 0 Then 'plutôt égal à zéro
                T11 = xtempP 'xo0
                T12 = xtempPP ' xd0
                xtempP = T12
                xtempPP = T11    '   on inverse

                T11 = ytempP ' yo0
                T12 = ytempPP ' yd0
                ytempP = T12
                ytempPP = T11    '   on inverse

                p01 = xtempPP - xtempP 'px01
                p11 = ytempPP - ytempP ' py01
            End If

            ' When p01 is 0 and p11 was negative, the swap above makes p11 positive and this one
            ' swaps the points back, so the line reaches the falling branch in its original order.
            If p01 <= 0 And p11 > 0 Then
                T11 = xtempP
                T12 = xtempPP
                xtempP = T12
                xtempPP = T11    '   on inverse

                T11 = ytempP
                T12 = ytempPP
                ytempP = T12
                ytempPP = T11  '   on inverse

                p01 = xtempPP - xtempP 'px01
                p11 = ytempPP - ytempP ' py01
            End If

            'p00 contient x00 et p10 contient y00 à ajouter à SDx et SDy
            'xtempPP et ytempPP contiennent xd0 et yd0   '

            'on  corrige la  formule de calcul dans la boucle : les valeurs indicées "0"  
            ' sont  initialisées par les valeurs indicées "1" 

            p10 = p11 / p01
            ' p10 is the slope dy/dx and p00 its inverse dx/dy; they move along the line to a
            ' given x or y. With Double, p01 = 0 makes p10 infinite, p11 = 0 makes p00 infinite,
            ' and both at 0 give NaN instead of an error.
            p00 = p01 / p11


            ' The array index is shifted by 7 and wrapped into 0..23: i = 1 (NumHeure 0) goes to
            ' 18, i = 6 to 23, i = 7 to 0 and i = 24 to 17. Index 24 is never written.
            INCSD = i - 7
            If INCSD < 0 Then : INCSD = 24 + INCSD
            End If
            ' NumHeure 0 to 23 gives labels 24 down to 1; for example NumHeure 5 is labelled 19.
            HeureLue = 24 - NumHeure

            HL = CStr(HeureLue)
            ' The labels are written before the branches. A row whose coordinates are NaN fails
            ' every comparison, so neither branch runs and it keeps its hour with no segment.
            DS(INCSD).Heure = HL
            DssS(INCSD).Heure = HL

            '*********************************************************************************  
            '                   
            'courbe déclinante reconstruction de la ligne DS00 depuis x00 approximatif        '
            '---------------------------------------------------------------------------------'
            ' b) intercalage des xo0supérieur à tAy et inférieur à AAy                       '	
            'Pour xo0 <=1000mm                                                               '
            ' *****************************************************************************
            '
            ' b) intercalage des xo0 < AAy
            '
            '*******************************************************************************
            '
            If p01 >= 0 And p11 >= 0 Then
                '
                '
                yo01 = ytempP + (CEx - xtempP) * p10
                ' Format with "#0.0000" keeps four decimals and follows the current culture: 12.3
                ' becomes "12.3000", or "12,3000" under a French culture.
                DS(INCSD).My = Format(yo01, "#0.0000")
                '
                '*****************************************************************************
                '               
                '            REDRESSEMENT  DS ET  Dss DS002  DS001  SUD 
                '
                ' TEST pour intercaler les lignes vers le gnomon en cours de SUD NORD 
                ' algorithme utiliser pour calculer xo0 et yo0 pour le DS00
                '****************************************************************************
                '
                xxo01 = 0
                '
                ' TEST  pour intercaler xo01 on teste yo01 au droit de xo01 = 0  papier d'abord
                '
                yyo01 = ytempP + (AAx - xtempP) * p10
                '
                If yyo01 >= AAy Then
                    ' Abandon de la ligne DAP010 ou DS00
                    DS(INCSD).Dx1 = Format(xxo01, "#0.0000")
                    DssS(INCSD).x1 = xxo01
                    DS(INCSD).Dy1 = Format(yyo01, "#0.0000")
                    DssS(INCSD).y1 = yyo01
                    ' Origine and Fin record which test set each end. Here the start is kept at
                    ' the left edge because the line's height at AAx is at least AAy.
                    DS(INCSD).Origine = "Cg"
                End If
                '
                If yyo01 < AAy Then
                    'armorçage de la courbe diurne 
                    yyo01 = 0
                    ' The start is moved along the line to y = AAy with the inverse slope: x =
                    ' xtempP + (AAy - ytempP) * p00.
                    xxo01 = xtempP + (AAy - ytempP) * p00
                    DS(INCSD).Dx1 = Format(xxo01, "#0.0000")
                    DssS(INCSD).x1 = xxo01
                    DS(INCSD).Dy1 = Format(yyo01, "#0.0000")
                    DssS(INCSD).y1 = yyo01
                    'tentative de mettre un marqueur pour les camarades qui lisent les fichiers 
                    'csv avec des point-virgules Dsy01 = D'(0, Cg)
                    DS(INCSD).Origine = "Ci"
                End If
                '
                xxo02 = CCx
                '
                ' TEST  pour intercaler xo02 on teste yo02 au droit de xo02 = 0  papier d'abord
                '
                yyo02 = ytempP + (CCx - xtempP) * p10
                'Recherche l'intersection de la ligne DS00 avec
                'les 2 lignes du scan à gauche (CCx) et à droite (DDx)
                '
                '
                If yyo02 <= CCy Then
                    ' Maintien de la ligne Ds00 par intersection du cadre inférieur
                    DS(INCSD).Dx2 = Format(xxo02, "#0.0000")
                    DssS(INCSD).x2 = xxo02
                    DS(INCSD).Dy2 = Format(yyo02, "#0.0000")
                    DssS(INCSD).y2 = yyo02
                    DS(INCSD).Fin = "Cd"
                End If
                '
                If yyo02 > CCy Then
                    ' Past CCy the end is no longer taken at CCx but where the line crosses y =
                    ' CCy.
                    yyo02 = CCy
                    xxo02 = xtempP + (CCy - ytempP) * p00
                    DS(INCSD).Dx2 = Format(xxo02, "#0.0000")
                    DssS(INCSD).x2 = xxo02
                    DS(INCSD).Dy2 = Format(yyo02, "#0.0000")
                    DssS(INCSD).y2 = yyo02
                    DS(INCSD).Fin = "Cs"

                    'tracé d'une courbe diurne:
                    'D'(TW, 0)----D'(k,lb)

                End If

                ' Flag is set to 1 before the clearing tests, so any test that fires overrides it
                ' with 0; moving this line after them would mark cleared lines as drawable again.
                DssS(INCSD).Flag = 1
                '
                '************************************************************************************************
                '
                '
                '  XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                '
                '  CORRECTION APPORTEES AU DS00 CONTENTIEUX 

                ' On supprime le contenu des variables DS

                If yo01 < AAy Then '

                    ' These checks run only when the line's height at CEx is below AAy. An end
                    ' outside AAx..DDx then removes the whole hour line, not just that end.
                    If xxo01 < AAx Or xxo01 > DDx Then
                        ' Alors on reinitialise le court segment par: "0",  vide
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        ' Clearing empties DssS(INCSD).Heure but leaves DS(INCSD).Heure, so the
                        ' text row keeps its hour label with empty coordinates.
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""

                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                    End If

                    If xxo02 < AAx Or xxo02 > DDx Then
                        ' Alors on reinitialise le court segment par: "0",  vide
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""
                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                    End If
                End If

                ' A line is dropped when its height at CEx and at both ends all lie less than
                ' 0.005 above tAy; with tAy = 10, an end at 10.004 counts as below.
                If yo01 < tAy + 0.005 Then
                    If yyo01 < tAy + 0.005 And yyo02 < tAy + 0.005 Then
                        ' Alors on reinitialise le court segment par: "0",  vide
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""
                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                    End If
                End If


                ' Outside 0..SDy only the text of the height at CEx is blanked; the segment itself
                ' stays.
                If yo01 < 0 Or yo01 > SDy Then
                    DS(INCSD).My = ""
                End If

                ' From here on, an end left of 0 or beyond LargeurCadre clears the whole line,
                ' whatever the edge tests above decided.
                If xxo01 < 0 Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""

                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If


                If xxo01 > LargeurCadre Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""

                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

                If xxo02 < 0 Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""

                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

                If xxo02 > LargeurCadre Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""
                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

            End If


            '
            '
            'On limite la droite polaire à partir de   x01 >= xtempP   
            'sauf que l'on doit retrancher AaxD pour obtenir la valeur dans le cadre des axes
            '***************************************************
            '
            'Traitement des droites déclinantes ou courbes diurnes DS00 DsS00
            'Il ne s'agit pas tout à fait des mêmes droites selon la présentation 
            'car DS00 et DsS00 sont mobiles dans le cas de l'analemme, par contre dans 
            ' le cas du conique mon hypothèse est que DS00 et DSs00 ne se confondent plus
            ' Néanmoins ils sont proches. Il pourrait y avoir un glissement 
            ' des formules dans une deuxième mouture.

            If p01 >= 0 And p11 < 0 Then

                ' Falling branch: the same steps as the rising one, but the left end is tested
                ' against BBy and the right end against DDx and DDy, since the line drops from
                ' left to right.
                yo01 = ytempP + (CEx - xtempP) * p10
                DS(INCSD).My = Format(yo01, "#0.0000")

                '*******************************************************************************
                '               
                '            REDRESSEMENT  D'02  D'01  
                ' TEST pour intercaler les lignes vers le gnomon
                ' algorithme utiliser pour calculer xo0 et yo0 pour le DS00
                '********************************************************************************
                xxo01 = 0
                '
                ' TEST  pour intercaler yo01 on teste xo01 au droit de y01 = Ay papier d'abord
                '
                yyo01 = ytempP + (AAx - xtempP) * p10
                '***********************************************************************************

                If yyo01 <= BBy Then
                    ' Maintien de la ligne Ds00 par intersection du cadre inférieur
                    DS(INCSD).Dx1 = Format(xxo01, "#0.0000")
                    DssS(INCSD).x1 = xxo01
                    DS(INCSD).Dy1 = Format(yyo01, "#0.0000")
                    DssS(INCSD).y1 = yyo01
                    DS(INCSD).Origine = "Cg"
                End If

                ' Above BBy the start is moved to where the line meets y = BBy.
                If yyo01 > BBy Then
                    yyo01 = BBy
                    xxo01 = xtempP + (BBy - ytempP) * p00
                    DS(INCSD).Dx1 = Format(xxo01, "#0.0000")
                    DssS(INCSD).x1 = xxo01
                    DS(INCSD).Dy1 = Format(yyo01, "#0.0000")
                    DssS(INCSD).y1 = yyo01
                    DS(INCSD).Origine = "Cs"
                    'tracé d'une courbe diurne:
                    'D'(0, TW)----D'(ka, la)
                End If

                xxo02 = DDx

                ' TEST  pour intercaler xo02 on teste yo02 au droit de xo02 = DD papier d'abord
                '
                yyo02 = ytempP + (DDx - xtempP) * p10

                If yyo02 >= DDy Then
                    ' Maintien de la ligne DS00 par intersection du cadre inférieur
                    DS(INCSD).Dx2 = Format(xxo02, "#0.0000")
                    DssS(INCSD).x2 = xxo02
                    DS(INCSD).Dy2 = Format(yyo02, "#0.0000")
                    DssS(INCSD).y2 = yyo02
                    DS(INCSD).Fin = "Cd"
                End If

                ' Below DDy the end is moved to where the line meets y = DDy.
                If yyo02 < DDy Then
                    yyo02 = DDy
                    xxo02 = xtempP + (DDy - ytempP) * p00
                    DS(INCSD).Dx2 = Format(xxo02, "#0.0000")
                    DssS(INCSD).x2 = xxo02
                    DS(INCSD).Dy2 = Format(yyo02, "#0.0000")
                    DssS(INCSD).y2 = yyo02
                    DS(INCSD).Fin = "Ci"
                    'tracé d'une courbe diurne:
                    'D'(0, TW)----D'(kd, ld)---->bas et droite
                End If

                ' As in the rising branch, Flag must be set before the clearing tests so that they
                ' can reset it to 0.
                DssS(INCSD).Flag = 1

                '
                'XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX
                ' ON SUPPRIME LE CONTENU DES VARIABLES DS Reliure Blanche Page 14/15'

                If yo01 < AAy Then
                    If xxo01 < AAx Or xxo01 > DDx Then
                        ' Alors on reinitialise le court segment par: "0",  vide
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""
                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0   'pour l'option$  et l'écriture du fichier de données
                    End If

                    If xxo02 < AAx Or xxo02 > DDx Then
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""
                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                    End If
                End If

                If yo01 < tAy + 0.005 Then
                    If yyo01 < tAy + 0.005 And yyo02 < tAy + 0.005 Then


                        ' Alors on reinitialise le court segment par: "0",  vide
                        DS(INCSD).Dx1 = ""
                        DS(INCSD).Dy1 = ""
                        DssS(INCSD).x1 = 0
                        DssS(INCSD).y1 = 0
                        DssS(INCSD).Heure = vbNullString
                        DS(INCSD).My = ""
                        ' On supprime le contenu de D002
                        DS(INCSD).Dx2 = ""
                        DS(INCSD).Dy2 = ""
                        DssS(INCSD).x2 = 0
                        DssS(INCSD).y2 = 0
                        DS(INCSD).Origine = ""
                        DS(INCSD).Fin = ""
                        DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                    End If
                End If


                If yo01 < 0 Or yo01 > SDy Then
                    '
                    DS(INCSD).My = "" '
                End If


                If xxo01 < 0 Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""

                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If


                If xxo01 > LargeurCadre Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""
                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

                '
                If xxo02 < 0 Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""
                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

                If xxo02 > LargeurCadre Then
                    ' Alors on reinitialise le court segment par: "0",  vide
                    DS(INCSD).Dx1 = ""
                    DS(INCSD).Dy1 = ""
                    DssS(INCSD).x1 = 0
                    DssS(INCSD).y1 = 0
                    DssS(INCSD).Heure = vbNullString
                    DS(INCSD).My = ""
                    ' On supprime le contenu de D002
                    DS(INCSD).Dx2 = ""
                    DS(INCSD).Dy2 = ""
                    DssS(INCSD).x2 = 0
                    DssS(INCSD).y2 = 0
                    DS(INCSD).Origine = ""
                    DS(INCSD).Fin = ""
                    DssS(INCSD).Flag = 0    'pour l'option$  et l'écriture du fichier de données
                End If

            End If

            '**********************************************************************************
            NumHeure = NumHeure + 1
        Next i

        ' Both flags are set even when every line was cleared.
        flagHeuresSidéralesFait = True          'sert à savoir si les calculs  ont été faits donc
        FlagHemiSud = True

    End Sub


End Class
