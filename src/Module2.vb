''' <summary>
''' Module members are shared by the whole program: there is one copy of each table and flag, and it
''' keeps its value until code assigns it again. This module holds no routine that resets them.
''' </summary>
Module Module2

    'limites des réseaux
    Dim He, De As Integer

    ''' <summary>
    ''' Structure fields declared with Dim are public. A structure is a value type, so an element
    ''' read into a local variable is a copy; changes must be written through the array element
    ''' itself.
    ''' </summary>
    Public Structure DroiteHoraire
        Dim H, p As Single 'H = heure, p = angle du style polaire
        ''' <summary>
        ''' X and Y are Single, about seven significant digits, so a coordinate of 1234.5678 is kept
        ''' as 1234.568. A Double result narrows when assigned here.
        ''' </summary>
        Dim X, Y As Single
    End Structure
    Public DrHor(He, De) As DroiteHoraire 'droites horaires des styles obliques
    Public upDrHor As Integer
    '**********************************************
    Public Structure DécliXY
        Dim H, P As Single '*composantes polaires (par rapport au style vertical) du style déclinant
        Dim X, Y As Single '*composantes cartésiennes du style decliant (+ bas de structure)
        Dim R As Single '*rayon de la droite horaire sur le c. de km ou sur le p. de s***
        Dim Ro As Single 'rayon du Point Declinant sur le style vertical (pour le style déclinant horiz. inclin.)
        Dim Xo, Yo As Single 'coordonnées du Point Declinant 
    End Structure

    ''' <summary>
    ''' The bounds come from Module1.lig and Module1.Col as they stand when this module is first
    ''' accessed; changing those values afterwards does not resize the array. This array is indexed
    ''' (lig, Col), the opposite order to DAzi, TDAzi, DHaut and TiDHaut. An index pair moved
    ''' between the two families goes out of range unless lig and Col are equal.
    ''' </summary>
    Public DcliXY(Module1.lig, Module1.Col) As DécliXY
    Public upDcliXY As Integer
    '*************************************************************
    Public Structure NEWTemporaires
        ''' <summary>
        ''' String fields in a new element are Nothing rather than a zero-length string.
        ''' Concatenation treats Nothing as empty, but member calls such as Length throw.
        ''' </summary>
        Dim NH As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Nx, Ny As Single
        Dim strX1, strY1 As String
        Dim strX2, strY2 As String

        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String
    End Structure
    ''' <summary>
    ''' HTempo and HBabylo are bounded by He and De, but HItaliq by Module1.lig and Module1.Col. The
    ''' three tables therefore do not share a shape even though their structures are identical.
    ''' </summary>
    Public HTempo(He, De) As NEWTemporaires
    Public Structure NEWBabyloniques
        Dim NH As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Nx, Ny As Single
        Dim strX1, strY1 As String
        Dim strX2, strY2 As String

        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String
    End Structure
    Public HBabylo(He, De) As NEWBabyloniques
    Public Structure NEWItaliques
        Dim NH As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Nx, Ny As Single
        Dim strX1, strY1 As String
        Dim strX2, strY2 As String

        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String
    End Structure
    Public HItaliq(Module1.lig, Module1.Col) As NEWItaliques

    Public ValLATITUDE As Double
    Public uTCx, uTCy, uBaCx As Single 'position du point sub-polaire sur méridienne

    Public Structure TrameInac

        Dim Heure As String
        Dim Ax, Ay As Single '* coordonnées du point sur la courbe de la table
        Dim Bx, By As Single '* coord du point projeté sur la ligne d'intersection de cette table et 
        '* de la Table Tropique d'Été adjacente
    End Structure

    Public Structure AnnéeEQT 'Année de l'équation du temps
        Dim j As Single 'jour dans l'année
        Dim Co As Single 'correction = ETc-ETm (écart vrai en moins) 'si < 0 alors c'est un retard, donc retrancher à TRAI
        'simplification de l'équation du temps
    End Structure
    ''' <summary>
    ''' An array declared with empty parentheses is Nothing until ReDim, and indexing it or taking
    ''' UBound before then throws. The same holds for every similar declaration below.
    ''' </summary>
    Public EQTAnnée() As AnnéeEQT 'Calcul de la correction équation du temps Année

    Public Structure LongMinMer

        Dim ep As Integer 'equinoxe de printemps = 0, solstice divers = 0.25, equinoxe d'automne = 0.50, solstice divers = 0.75
        Dim Ptoc As Double 'point cardinal
        Dim x1, y1, x2, y2 As Single 'coordonnées sur tracé bas de méridienne
    End Structure
    Public LgMinMer() As LongMinMer 'longeur à la table en mm
    Public upLgMM As Integer
    Public Structure NuMinMer
        Dim N As String 'Numéro de la minute
        Dim x, y As Single 'coordonnées

    End Structure
    Public nMM() As NuMinMer
    Public upnMM As Integer

    'structure valant toutes les tables à toute heure
    Public Structure NumTempo
        Dim H As String
        Dim x, y As Single
    End Structure
    Public NHTem() As NumTempo
    Public upNHTem As Integer
    Public Structure NumBabyloniques
        Dim H As String
        Dim x, y As Single
    End Structure
    Public NHBab() As NumBabyloniques
    Public upNHBab As Integer

    Public Structure NumItaliques
        Dim H As String
        Dim x, y As Single
    End Structure
    Public NHIta() As NumItaliques
    Public upNHIta As Integer

    Public Structure HLégale
        Dim D As String 'Désignation
        Dim P As Single 'Latitude du point de tangence de la droite aux Heures Légales
        Dim mp As Integer 'marque de pointage:(1),*(2)
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public HLeg() As HLégale
    Public upHleg As Integer

    Public Structure LégHP 'Heures Légales sur l'Hiver et le Printemps si séparés.
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public LgHP() As LégHP
    Public upLgHP As Integer
    Public LgHP2() As LégHP
    Public upLgHP2 As Integer
    ''' <summary>
    ''' Unlike LgHP and LgHP2, these four arrays exist from the start as one element rather than
    ''' Nothing. A test for Nothing therefore cannot show whether they were filled.
    ''' </summary>
    Public LgHPbr(He, De) As LégHP
    Public LgHPhh(He, De) As LégHP
    Public LgHPhh2(He, De) As LégHP
    Public LgHPbr2(He, De) As LégHP
    Public TabLgHP() As LégHP
    Public TabLgHP2() As LégHP
    Public upLgHPbr, upLgHPhh As Integer
    Public upLgHPhh2, upLgHPbr2 As Integer

    Public Structure LégEA 'Heures Légales sur l'Été et l'Automne si séparés.
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public lgEA() As LégEA
    Public upLgEA As Integer
    Public lgEA2() As LégEA
    Public upLgEA2 As Integer
    ''' <summary>
    ''' As with LgHPbr and its companions, these four exist as one (0, 0) element from the start,
    ''' while lgEA and lgEA2 stay Nothing until ReDim.
    ''' </summary>
    Public lgEAbr(He, De) As LégEA
    Public lgEAhh(He, De) As LégEA
    Public lgEAbr2(He, De) As LégEA
    Public lgEAhh2(He, De) As LégEA
    Public TablgEA() As LégEA
    Public TablgEA2() As LégEA
    Public upLgEAbr, upLgEAhh As Integer
    Public upLgEAhh2, upLgEAbr2 As Integer

    'Heures Legales
    Public Structure DssHLégale
        Dim D As String
        'données pour cdn
        Dim P As Single 'latitude
        Dim i As Single 'inclinaison du cadran
        Dim mp As Integer 'marque de pointage   (1),*(2)
        Dim X, Y As Single
        Dim Xe, Ye As Single 'coordonnees tangence style avec heure sur equinoxes (cadran quelconque)
        Dim R As Single 'rayon obtenu soit sur heure sur equi. (decli avec latmax) /position du Point Declinant
        Dim L As Single 'angle de l'heure mesurée sur l'equa.(1en1°)
    End Structure
    Public DCHleg() As DssHLégale, DCHlegHP() As DssHLégale, DCHlegEA() As DssHLégale
    Public upDCHLeg, upDCHLegHP, upDCHLegEA As Integer

    'pour valeur de l'heure sur lignes complexes
    Public Structure HeureNum
        Dim Heure As String
        Dim x, y As Single
    End Structure
    Public NHH() As HeureNum
    Public NHH2() As HeureNum
    Public upNHH As Integer
    Public upNHH2 As Integer

    Public Structure DssCadre
        Dim x1, y1 As Single
        Dim x2, y2 As Single
    End Structure

    Public Structure DssStyle
        Dim Ce As String 'Centre du cadran
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Sd As String 'Support droit
        Dim No As String 'Noeud de gnomon
        Dim Su As String 'Surface
    End Structure
    'Tableau reprenant les deux premières plages de la TT pour l'Ouest (cas des retranchements)
    Public Structure CTA
        Dim HrcRad As Double ' angle horaire réduit au cadran
        Dim H As Single
        Dim X, Y As Single 'coordonnées d'un point de la Table A
    End Structure
    Public TA() As CTA
    Public upTA As Integer
    Public TA2() As CTA 'sert aussi pour la TBI
    Public upTA2 As Integer

    Public TB() As CTA
    Public upTB As Integer
    Public TB2() As CTA
    Public upTB2 As Integer

    Public TC() As CTA
    Public upTC As Integer
    Public TC2() As CTA
    Public upTC2 As Integer

    Public TD() As CTA
    Public upTD As Integer
    Public TD2() As CTA
    Public upTD2 As Integer

    Public TE() As CTA
    Public upTE As Integer
    Public TE2() As CTA
    Public upTE2 As Integer

    Public TF() As CTA
    Public upTF As Integer
    Public TF2() As CTA
    Public upTF2 As Integer

    Public TG() As CTA
    Public upTG As Integer
    Public TG2() As CTA
    Public upTG2 As Integer

    Public AN() As CTA
    Public upAN As Integer
    Public AN2() As CTA
    Public upAN2 As Integer

    Public Structure CTATable
        Dim X, Y As Single
    End Structure
    Public TAtab() As CTATable
    Public TAtabInacSid() As CTATable
    Public upTAtab As Integer
    Public DMinA() As CTATable
    Public upDMInA As Integer

    Public TA2tab() As CTATable
    Public upTA2tab As Integer

    Public TBtab() As CTATable
    Public upTBtab As Integer
    Public DMinB() As CTATable
    Public upDMInB As Integer

    Public TB2tab() As CTATable
    Public upTB2tab As Integer

    Public TCtab() As CTATable
    Public upTCtab As Integer
    Public DMinC() As CTATable
    Public upDMInC As Integer

    Public TC2tab() As CTATable
    Public upTC2tab As Integer

    Public TDtab() As CTATable
    Public upTDtab As Integer
    Public DMinD() As CTATable
    Public upDMInD As Integer

    Public TD2tab() As CTATable
    Public upTD2tab As Integer

    Public TEtab() As CTATable
    Public upTEtab As Integer
    Public DMinE() As CTATable
    Public upDMInE As Integer

    Public TE2tab() As CTATable
    Public upTE2tab As Integer

    Public TFtab() As CTATable
    Public upTFtab As Integer
    Public DMinF() As CTATable
    Public upDMInF As Integer

    Public TF2tab() As CTATable
    Public upTF2tab As Integer

    Public TGtab() As CTATable
    Public TGtabInacSid() As CTATable
    Public upTGtab As Integer
    Public DMinG() As CTATable
    Public upDMInG As Integer

    Public TG2tab() As CTATable
    Public upTG2tab As Integer

    Public ANtab() As CTATable
    Public upANtab As Integer
    Public AN2tab() As CTATable
    Public upAN2tab As Integer

    '2)   Rapporteur du style vertical
    Public Structure RapXY
        Dim x1, y1 As Single 'coordonnées du premier point
        Dim x2, y2 As Single 'coordonnées du dernier point
    End Structure
    Public DRap() As RapXY
    Public upDRap As Integer

    'Méridienne
    Public Structure DssTable1
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim CHSDx1, CHSDy1, CHSDx2, CHSDy2 As Single 'coordonnées du style pour la texture
    End Structure
    Public DssTB() As DssTable1
    Public upDssTB As Integer

    Public Structure DssMeri
        Dim D As String
        Dim P As Single 'Latitude du point de tangence de la droite aux Heures légalesH
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public DMéri() As DssMeri
    Public upDMéri As Integer

    Public Structure DMHP
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public MHP() As DMHP
    Public upMHP As Integer

    Public TabMHP() As DMHP
    Public upTabMHP As Integer

    Public Structure DMEA 'Heures Legales
        Dim X, Y As Single
        Dim R, V, B As Integer 'couleurs possibles du point
    End Structure
    Public MEA() As DMEA
    Public upMEA As Integer

    Public TabMEA() As DMEA
    Public upTabMEA As Integer

    Public Structure DssCMéri 'Heures Legales
        Dim D As String
        'données pour cdn
        Dim P As Single 'latitude
        Dim X, Y As Single
        Dim Xe, Ye As Single 'coordonnees tangence style avec heure sur equinoxes (cadran quelconque)
        Dim R As Single 'rayon obtenu sur heure sur equinoxes (latitude nulle)
        Dim L As Single 'angle de l'heure mesurée sur l'equa.(1en1°)
    End Structure
    Public DCMéri() As DssCMéri
    Public upDCMéri As Integer

    Public Structure DssCMériTr
        Dim D As String
        Dim X, Y As Single
        Dim R As Single
    End Structure
    Public TabDCMéri() As DssCMériTr
    Public upTabDCMéri As Integer

    Public Structure DAni
        Dim H, P As Single
        Dim X, Y, R As Single
        Dim Ro, Xo, Yo As Single 'rayon Ro sur style vertical et coordonnées du Point Declinant (XY)
        Dim XF, YF As Single 'coordonnées du style (support droit) en (coordonnés réduites) pour la texture
        '(+ bas si style ANIPOD)
    End Structure
    Public DCAni(Module1.lig, Module1.Col) As DAni
    Public upDCAni As Integer

    Public Structure TCAni
        Dim X, Y As Single
    End Structure
    Public CAni() As TCAni
    Public CAni2() As TCAni
    Public upCAni, upCAni2 As Integer

    Public Structure DssAzi
        Dim X, Y, R As Single
    End Structure
    Public DAzi(Module1.Col, Module1.lig) As DssAzi ' Note : on inverse Col et Lig pour respecter l'ancienne syntaxe.
    Public upDAzi As Integer

    Public Structure TitreAzi
        Dim Titre As String
        Dim pAzX, pAzY As Single 'position du titre de la courbe
    End Structure
    Public TDAzi(Module1.Col, Module1.lig) As TitreAzi ' Note : on inverse Col et Lig pour respecter l'ancienne syntaxe.
    Public upTDAzi As Integer

    Public Structure DssHaut
        Dim X, Y, R As Single
    End Structure
    Public DHaut(Module1.Col, Module1.lig) As DssHaut ' Note : on inverse Col et Lig pour respecter l'ancienne syntaxe.
    Public upDHaut As Integer

    Public Structure TitreHaut
        Dim Titre As String
        Dim X, Y As Single 'position du titre de la courbe
    End Structure
    Public TiDHaut(Module1.Col, Module1.lig) As TitreHaut ' Note : on inverse Col et Lig pour respecter l'ancienne syntaxe.
    Public upTiDHaut As Integer

    'structure valable pour tous les styles
    Public Structure DssSideral
        Dim Heure As String
        Dim x1, y1, x2, y2 As Single 'coordonnées des 2 points extrêmes de la droite
        ''' <summary>
        ''' Flag is 0 in every new element, so any nonzero meaning must be set explicitly.
        ''' </summary>
        Dim Flag As Integer 'donne la validité de la prise en compte ou non de la droite lors du dessin
    End Structure
    Public DssS() As DssSideral
    Public upDssS As Integer

    Public Structure DssTable2
        Dim x1, y1, x2, y2 As Single 'coordonnées des 2 points extrêmes de la droite
    End Structure
    Public DssTabH() As DssTable2
    Public upDssTabH As Integer

    Public Structure DssTable3
        Dim x1, y1, x2, y2 As Single 'coordonnées des 2 points extrêmes de la droite
    End Structure
    Public DssTab() As DssTable3
    Public upDssTab As Integer

    Public DssCad() As DssCadre
    Public upDssCad As Integer

    'cdn télescopiques

    Public DssSty() As DssStyle
    Public upDssSty As Integer

    'structure valant toutes les tables à toute heure
    Public Structure TableHeure
        'structure pas complètement utilisée
        Dim Heure As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim x3, y3 As Single 'pour style style hor. incliné contur
    End Structure
    Public TabHeure() As TableHeure
    Public upTabHeure As Integer

    Public HeureXY() As HsolXY
    Public upHeureXY As Integer
    Public Structure HsolXY
        Dim H As Single
        Dim Heure As String
        Dim P As Single 'Latitude du point de tangence de la droite aux Heures légales
        Dim LMax As Single
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim x3, y3 As Single 'pour style style hor. incliné contur
        Dim strX1, strY1 As String
        Dim strX2, strY2 As String

    End Structure

    Public Trame() As TrameInac
    Public upTrame As Integer

    Public Structure TableDécli 'granularité = 0,5mn pour  23 ou 24h range
        Dim H As Single 'heure
        Dim X, Y As Single 'position de la table à l'heure H
        Dim D As Integer ' point de départ de la table 1:Venus à Mars, 2: 3: 4:Vénus
        Dim R As Single ' coordonnées divisées par le rayon des abscisses
        Dim XF, YF As Single '(coordonnés réduites) utilisées pour la texture (style polaire)
    End Structure
    Public TabDec() As TableDécli
    Public TabAni() As TableDécli
    Public upTabDec, upTabAni As Integer

    Public Structure TableTempoTopLati
        Dim heure As String
        Dim x, y As Single
        Dim xN, yN As Single
    End Structure
    Public TabHTL(He, De) As TableTempoTopLati
    Public TabTempo() As TableTempo
    Public upTabTempo As Integer
    Public NumTabTempo() As NumTableTempo
    Public upNumTabTempo As Integer

    Public Structure NumTableTempo
        Dim H As String
        Dim x, y As Single
    End Structure

    Public Structure TableTempo
        Dim heure As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String

    End Structure

    Public TabBabylo() As TableBabylonique
    Public upTabBabylo As Integer
    Public NumTabBabylo() As NumTableBabylo
    Public upNumTabBabylo As Integer

    Public Structure NumTableBabylo
        Dim H As String
        Dim x, y As Single
    End Structure

    Public Structure TableBabylonique
        Dim heure As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String

    End Structure

    Public TabItali() As TableItalique
    Public upTabItali As Integer
    Public NumTabItali() As NumTableItali
    Public upNumTabItali As Integer

    Public Structure NumTableItali
        Dim H As String
        Dim x, y As Single
    End Structure

    Public Structure TableItalique
        Dim heure As String
        Dim x1, y1 As Single
        Dim x2, y2 As Single
        Dim Apos1, Apos2 As String
        Dim Report1, Report2 As String
        Dim HouV1, HouV2 As String
        Dim PtoC1, PtoC2 As String

    End Structure

    Public upEQTAnnée As Integer

    Public Structure StylesL
        Dim x1, y1 As Single '* coordonnées du premier point
        Dim x2, y2 As Single '* coordonnées du dernier point
    End Structure
    Public StStSt() As StylesL
    Public upStStSt As Integer
    Public StC() As StylesL

    '******************************************************************************************************************
    '******************************************************************************************************************
    '******************************************************************************************************************
    Public XcadMin, XcadMax, YcadMin, YcadMax, LCad, HCad As Single 'caractéristiques du cadran solaire

    Public XMMin, XMMax, YMMin, YMMax, LMCad, HMCad As Single 'caractéristiques de la Méridienne
    '                      et du moulin oblique équatorial
    Public Styleinac, StyleDroitinac, SousStyleinac As Double
    Public XSdC, YSdC As Double   '   coordonnées du style droit fictivem
    Public flagBaMéridien, flagBaRapporteur, flagBaCercles As Boolean, flagPastilles As Boolean
    Public DistBG, DistBH As Double
    Public XHLMin, XHLMax, YHLMin, YHLMax, LHLCad, HHLCad As Single 'caractéristiques du cadran heures Légales
    Public LHtMax, LHtMin As Integer 'plus grande et plus petite Hauteur des valeurs de Y (Heures Solaires)
    Public flagAzimut, flagHauteur, flagXYCentre As Boolean, flagXYStyleDroit As Boolean
    Public FlagCourbeInverse As Boolean
    Public CHvDx, CHvDy As Single
    ''' <summary>
    ''' All these flags start False, so each calculation reads as not done when the program starts.
    ''' Nothing in this module sets them back to False afterwards.
    ''' </summary>
    Public flagDéclinaisonFait, flagHeuresLégalesFait, flagHeuresDiversesFait,
            flagHeuresSidéralesFait, flagMéridienneTMFait, flagAnniversaireFait,
            flagAzimutHauteurFait, flagAzi_HT_Calculfait As Boolean

    Public flagAzimutHauteur, flagCHAzi, flagCHHauteur,
            flagCHEffacerMéridien, flagCHEffacerSolstices, flagCHEffacerSolsticesInac As Boolean
    Public flagTracerAxes As Boolean, NColAzi As Integer, NColHaut As Integer
    ''' <summary>
    ''' In a comma list, a name without its own As clause takes the type of the next As clause. Here
    ''' ChaineCorLong is String, NColonnes and TestEQTP are Integer, and the rest are Boolean.
    ''' Moving a name across an As clause changes its type.
    ''' </summary>
    Public FlagEffacerAnniversaire, FlagEquationTempsFait As Boolean, flagAjoutCorLongFait As Boolean,
            FlagEffacerMéridienneTM As Boolean, ChaineCorLong As String,
            flagEffacerHeureLégale, flagLégalHiverPrintemps, flagLégalEtéAutomne, flagFocusLégal,
            flagModifTable, flagRefaireLeCalcul As Boolean, NColonnes As Integer,
            flag1plage, flag2plages, flagTBI2plages As Boolean,
            TestEQTP As Integer, flagFocusMéri, flagPassNumT, flagPassNumB, flagPassNumI, flagTableDessin As Boolean,
            flagCalculerEqt, flagcalculerCorLong As Boolean, flagInaccessibleTable, flagInaccessTableFait As Boolean,
            flagTablesTBI, flagDessin2Plages As Boolean
    Public flagStyleConique, flagStyleTronqué, flagStyleGrandeLargeur As Boolean
    Public flagHTU_HTM As Boolean
    ''' <summary>
    ''' HSvDx and HSvDy are Single; the flags after them take Boolean from the As clauses that
    ''' follow them.
    ''' </summary>
    Public HSvDx, HSvDy As Single, flagHSEpure1, flagHSEpure2, flagHSEpure3 As Boolean,
             flagHSEffacerCadre, flagHSEffacerSolstices, flagHSEffacerSolsticesInac, flagHSEffacerMéridienne As Boolean
    ''' <summary>
    ''' These are Double, unlike the Single dial bounds above. Arithmetic mixing the two is done in
    ''' Double, and storing the result back into a Single narrows it.
    ''' </summary>
    Public XcentreINAC, YcentreINAC As Double

 End Module
