''' <summary>
''' Declares the record structures, angle-conversion constants and the public arrays, counters,
''' numbers, texts and flags that the rest of the program reads and writes directly.
''' TableauEquationDuTemps fills EqTp with a date and a declination text for each day of a common
''' year. TableauHeuresLégales fills EqTpHL with 96 dates spelled the same way, so their
''' declinations can be looked up by text in EqTp, which has to be filled first. The three Formater
''' routines turn an angle in degrees into hour, minute and second text through the shared scratch
''' strings Tx1 to Tx4, each writing its own HeFo variable.
''' </summary>
Module Module1
    'Déclaration Structures
    'Calcul de l'Equation du Temps. Jan=Jan-Dec=Dec. Fev-Oct=Fev|Oct etc... 
    Structure Eqt
        ''' <summary>
        ''' Shared by EqTp and EqTpHL. The two table routines below set only EqDate, plus
        ''' EqDeclinaison for EqTp; every other field is left at Nothing or 0 by them.
        ''' </summary>
        Dim EqDate As String
        ''' <summary>
        ''' Kept as text such as "-22°59'" rather than as a number, so any trigonometry needs it
        ''' parsed into degrees and then multiplied by JP_DDR first.
        ''' </summary>
        Dim EqDeclinaison As String
        Dim EqCorrection As String '366 enregistrements avec la correspondance "date-déclinaison.
        'Ajustée pour l'année 2018"
        Dim EqHeure As String '96 enregistrements avec la correspondance "date=heure légale-déclinaison.
        'Ajustée pour l'année 2018"

        'Variables qui suivent pour le Quadrillage *************************************************
        Dim EqAhor As String
        Dim EqAPosDd As String
        Dim P As Single
        Dim EqAPosition As String
        Dim EqTgAHor As String
        Dim EqRpt As String
        Dim EqTouC As String
        Dim EqIntersection As String
        Dim A As Single, S As Single, Ax As String, Ay As String, Bx As String, By As String
        Dim XPi As Single, YPi As Single
        Dim R As Integer
        Dim V As Integer
        Dim B As Integer
    End Structure
    'Heures diverses de calculs
    Structure HeuresDiverses
        ''' <summary>
        ''' All five fields are Double, unlike the text fields of Eqt and TeBait, so values kept
        ''' here need no parsing and lose no precision when stored.
        ''' </summary>
        Dim Décli As Double
        Dim Lever As Double
        Dim Coucher As Double
        Dim LeverDEG As Double
        Dim CoucherDEG As Double
    End Structure
    ' Heures Aa-Bb et Lignes horaires   
    Structure LiHo
        'flag des heures à Zéro
        Dim flagHeure As Boolean
        ''' <summary>
        ''' Heure is text. The numeric fields of this structure are Single except HrcRad, which is
        ''' Double, so a Double result stored in any of the Single fields keeps only about seven
        ''' significant digits.
        ''' </summary>
        Dim Heure As String
        Dim H As Single
        Dim HrcRad As Double 'Pas dans le même ordre que dans la feuille Excell initiale
        Dim Ahor As String
        Dim TgAhor As String
        Dim APosDd As String
        Dim P As Single
        Dim APosition As String
        Dim Rpt As String
        Dim TouC As String
        ''' <summary>
        ''' Seven date columns run from 22 December to 21 June. Each text column is followed by its
        ''' Single: A belongs to Dec22, B to Jan21Nov and so on up to G for Juin21. Each two-date
        ''' column holds dates whose declinations in EqTp are close: 21 January -19°53' and 21
        ''' November -20°00', 21 February -10°31' and 21 October -10°50', 21 April and 21 August
        ''' both +11°59'.
        ''' </summary>
        Dim Dec22 As String
        Dim A As Single
        Dim Jan21Nov As String
        Dim B As Single
        Dim Fev21Oct As String
        Dim C As Single
        Dim Mar21Sep As String
        Dim D As Single
        Dim Avr21Aou As String
        Dim E As Single
        Dim Mai21Jui As String
        Dim F As Single
        Dim Juin21 As String
        Dim G As Single
        ''' <summary>
        ''' Single here, while the Ptoc field of MinutMeri is Double. Copying Ptoc into PtocMax
        ''' rounds it to Single precision, and copying it back does not restore the lost digits.
        ''' </summary>
        Dim PtocMax As Single
    End Structure
    'Lignes horaires pour les aa-bb-Mer-Tro-Th1 à Th24-Pl-Orig
    Structure AaBbLiHo
        'flag des heures à Zéro
        Dim flagHeure As Boolean
        Dim Heure As String
        Dim H As Single
        Dim HrcRad As Double 'Pas dans le même ordre que le tableau initial. Ajouté en fin de structure
        Dim Ax As String
        Dim Ay As String
        Dim Bx As String
        Dim By As String
        Dim APosDd As String
        Dim P As Single
        ''' <summary>
        ''' Each date column is followed by its x and y Singles, from xPA/yPA for Dec22 to xPG/yPG
        ''' for Juin21.
        ''' </summary>
        Dim Dec22 As String
        Dim xPA As Single
        Dim yPA As Single
        Dim Jan21Nov As String
        Dim xPB As Single
        Dim yPB As Single
        Dim Fev21Oct As String
        Dim xPC As Single
        Dim yPC As Single
        Dim Mar21Sep As String
        Dim xPD As Single
        Dim yPD As Single
        Dim Avr21Aou As String
        Dim xPE As Single
        Dim yPE As Single
        Dim Mai21Jui As String
        Dim xPF As Single
        Dim yPF As Single
        Dim Juin21 As String
        Dim xPG As Single
        Dim yPG As Single
    End Structure
    ''' <summary>
    ''' Starts with the same fields as LiHo from flagHeure to TouC, except that it has no HrcRad,
    ''' and it has no date columns; PAni and the text and Single fields after it come instead. As a
    ''' separate type, an Anivers cannot be assigned from a LiHo, so shared values are copied field
    ''' by field.
    ''' </summary>
    Structure Anivers
        'flag des heures à Zéro
        Dim flagHeure As Boolean
        'Structure Anivers Janv.17-janvier2021
        Dim Heure As String
        Dim H As Single
        Dim Ahor As String
        Dim TgAhor As String
        Dim APosDd As String
        Dim P As Single
        Dim APosition As String
        Dim Rpt As String
        Dim TouC As String
        Dim PAni As String
        Dim A As Single
        Dim Ax As String
        Dim Ay As String
        Dim Bx As String
        Dim By As String
        Dim XPi As Single
        Dim YPi As Single
    End Structure
    'Structure Gnomon et Méridienne Tber-Max h
    Structure TeBait
        ''' <summary>
        ''' Every field is String, TeLever, TeCoucher, TeHeure and TeHTemp included. Arithmetic on
        ''' them therefore relies on implicit text-to-number conversion in the current culture,
        ''' where the decimal separator may be a comma.
        ''' </summary>
        Dim TeDate As String
        Dim TeDeclinaison As String
        Dim TeLever As String
        Dim TeCoucher As String
        Dim TeHeure As String
        Dim TeHTemp As String
    End Structure
    'Structure Gnomon et Méridienne Tber-Max h
    Structure MinutMeri
        ''' <summary>
        ''' Follows the LiHo layout from Heure to TouC, with MTMHeure in place of Heure and no
        ''' flagHeure field. It then adds Ptoc as a Double, and each date column is followed by a
        ''' Single x and y pair.
        ''' </summary>
        Dim MTMHeure As String
        Dim H As Single
        Dim HrcRad As Double 'Remis en dernier à la place de HrcDeg
        Dim Ahor As String
        Dim TgAhor As String
        Dim APosDd As String
        Dim P As Single
        Dim APosition As String
        Dim Rpt As String
        Dim TouC As String
        Dim Ptoc As Double
        Dim Dec22 As String
        ''' <summary>
        ''' Ax to Gy are Single here, one x/y pair per date column (Ax/Ay with Dec22 up to Gx/Gy
        ''' with Juin21). Ax, Ay, Bx and By are String in Eqt, AaBbLiHo, Anivers and MéridienneInac.
        ''' The module already assigns numbers to String variables implicitly (see Tx1 in the
        ''' Formater routines), so a copy between these same-named fields compiles and converts
        ''' through text in the current culture.
        ''' </summary>
        Dim Ax As Single
        Dim Ay As Single
        Dim Jan21Nov As String
        Dim Bx As Single
        Dim By As Single
        Dim Fev21Oct As String
        Dim Cx As Single
        Dim Cy As Single
        Dim Mar21Sep As String
        Dim Dx As Single
        Dim Dy As Single
        Dim Avr21Aou As String
        Dim Ex As Single
        Dim Ey As Single
        Dim Mai21Jui As String
        Dim Fx As Single
        Dim Fy As Single
        Dim Juin21 As String
        Dim Gx As Single
        Dim Gy As Single
    End Structure

    'Structure Méridienne inactive
    Structure MéridienneInac
        ''' <summary>
        ''' EqDate, EqDeclinaison and EqCorrection have the same names and String type as the first
        ''' three fields of Eqt, so an EqTp row can be copied into them field by field without
        ''' conversion. The two structures themselves cannot be assigned to each other.
        ''' </summary>
        Dim EqDate As String
        Dim EqDeclinaison As String
        Dim EqCorrection As String
        'ici ce qui concerne la zone bleue*******
        Dim P As Single
        Dim R As Integer
        Dim V As Integer
        Dim B As Integer
        Dim MTMHeure As String
        Dim A As Single
        Dim S As Single
        Dim Ax As String
        Dim Ay As String
        Dim Bx As String
        Dim By As String
        Dim XPi As Single
        Dim YPi As Single
        Dim dAPi As String
    End Structure
    'Structure points Méridienne inactive du 22 au 22
    Structure MinutMeriInac
        'Bloc1 Heure et point"
        Dim MTMHeure As String
        ''' <summary>
        ''' Every field is String, the date columns included, whereas MinutMeri follows each date
        ''' column with Single x and y fields. Moving coordinates between the two structures
        ''' converts each number through text in the current culture.
        ''' </summary>
        Dim Ax As String
        Dim Ay As String
        Dim Bx As String
        Dim By As String
        Dim AP1 As String
        Dim AP2 As String
        Dim Dec22 As String
        Dim Jan21Nov As String
        Dim Fev21Oct As String
        Dim Mar21Sep As String
        Dim Avr21Aou As String
        Dim Mai21Jui As String
        Dim Juin21 As String
    End Structure

    'Structure Courbe équ.du Temps
    Structure CourbeEqt
        Dim X As Single
        Dim Y As Single
        ''' <summary>
        ''' Jour is an Integer. mJCor, mJCorLong and Correction after it are text, so reading a
        ''' numeric correction from them needs a conversion.
        ''' </summary>
        Dim Jour As Integer
        Dim mJCor As String
        Dim mJCorLong As String
        Dim Correction As String
    End Structure

    ''' <summary>
    ''' Babylonique and Italique have identical fields but are distinct types, so an HBABY element
    ''' cannot be assigned to an HITAL element or the reverse; Heure and Hms have to be copied one
    ''' by one.
    ''' </summary>
    Structure Babylonique
        Dim Heure As String
        Dim Hms As String
    End Structure

    'Structure Azimut
    Structure Azimut
        ''' <summary>
        ''' Coté is Double between two Single fields, so a value derived from Coté and stored in
        ''' CooX or CooY is rounded to Single precision. AziX and AziY hold text.
        ''' </summary>
        Dim Azi As String
        Dim Aa As Single
        Dim CooX As Single
        Dim Coté As Double
        Dim CooY As Single
        Dim AziX As String
        Dim AziY As String
    End Structure

    Structure Italique
        Dim Heure As String
        Dim Hms As String
    End Structure

    'Structure Hauteur
    Structure CoHt
        'Coordonnée en Hauteur Cylindre
        Dim Azi As String
        ''' <summary>
        ''' Holds the fields of Azimut plus Hteur, with HtX and HtY in place of AziX and AziY. The
        ''' Coté, CooX and CooY precision mix is the same, and the two types are not assignable to
        ''' each other.
        ''' </summary>
        Dim Aa As Single
        Dim Hteur As String
        Dim CooX As Single
        Dim Coté As Double
        Dim CooY As Single
        Dim HtX As String
        Dim HtY As String
    End Structure

    Structure Sidérale
        ''' <summary>
        ''' All nine fields are String, so each value stored here stays text until a caller converts
        ''' it.
        ''' </summary>
        Dim Heure As String
        Dim Dx1 As String
        Dim Dy1 As String
        Dim Origine As String
        Dim Mx As String
        Dim My As String
        Dim Dx2 As String
        Dim Dy2 As String
        Dim Fin As String
    End Structure

    'Pour les lignes verticales
    Structure DroitesVerticales
        ''' <summary>
        ''' Same fields as DroitesHorizontales but a separate type. A value of one cannot be
        ''' assigned to the other; it has to be copied field by field.
        ''' </summary>
        Dim EpLigne As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
    End Structure

    'Pour les lignes horizontales
    Structure DroitesHorizontales
        Dim EpLigne As Single
        Dim x1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
    End Structure
    'Déclaration des constantes
    Public Const JP_Pi As Double = 3.14159265358979 '3.14159265358979
    ''' <summary>
    ''' JP_Pi is the literal 3.14159265358979, about 3e-15 below Math.PI. Angles built from it and
    ''' from Math.PI can differ in the last bits, so an exact equality test between them can fail.
    ''' These constants are folded at compile time: JP_90 is about 1.570796, jp_270 about 4.712389
    ''' and jp_360 about 6.283185.
    ''' </summary>
    Public Const JP_90 As Double = JP_Pi / 2
    Public Const jp_270 As Double = 3 * JP_90
    Public Const jp_360 As Double = 2 * JP_Pi
    ''' <summary>
    ''' 200 grads equal pi radians, so 100 grads = 1.570796 rad. JP_RG is the inverse.
    ''' </summary>
    Public Const JP_GR As Double = JP_Pi / 200
    ''' <summary>
    ''' Radians times JP_RG give grads: 1 rad is about 63.662 grads, and JP_90 times JP_RG is 100.
    ''' </summary>
    Public Const JP_RG As Double = 200 / JP_Pi
    ''' <summary>
    ''' Degrees times JP_DDR give the radians that Math.Sin, Math.Cos and Math.Tan take. For
    ''' example, 15 degrees (one hour of angle) is 0.261799 rad. JP_RDD converts back.
    ''' </summary>
    Public Const JP_DDR As Double = JP_Pi / 180
    ''' <summary>
    ''' Example: Math.Atan(1) returns 0.785398 rad, and times JP_RDD that is 45 degrees. Results of
    ''' Math.Asin, Math.Acos or Math.Atan need this conversion before they go to the Formater
    ''' routines, which divide by 15 degrees per hour.
    ''' </summary>
    Public Const JP_RDD As Double = 180 / JP_Pi
    ''' <summary>
    ''' 100 grads equal 90 degrees, so 1 grad = 0.9 degree; JP_DDG = 10/9 goes the other way.
    ''' </summary>
    Public Const JP_GDD As Double = 9 / 10
    ''' <summary>
    ''' Example: 90 degrees times JP_DDG is 100 grads, and 100 grads times JP_GDD is 90 degrees
    ''' again.
    ''' </summary>
    Public Const JP_DDG As Double = 10 / 9
    ''' <summary>
    ''' 180 degrees equal 10800 arcminutes, so 60' = 0.0174533 rad, the same as 1 degree times
    ''' JP_DDR.
    ''' </summary>
    Public Const JP_MDR As Double = JP_Pi / 10800
    ''' <summary>
    ''' Radians times JP_RMD give arcminutes: 1 rad is about 3437.75', and 0.408989 rad (23°26')
    ''' gives about 1406'.
    ''' </summary>
    Public Const JP_RMD As Double = 10800 / JP_Pi

    'Déclinaisons des lignes de date
    Public JP_DECE As Double
    ''' <summary>
    ''' These seven Doubles start at 0 and hold plain numbers, while the declinations in EqTp are
    ''' text. Nothing in this module links the two, so a value here changes only when some code
    ''' assigns it.
    ''' </summary>
    Public JP_JAN_NOV As Double
    Public JP_FEV_OCT As Double
    Public JP_MAR_SEP As Double
    Public JP_AVR_AOU As Double
    Public JP_MAI_JUIL As Double
    Public JP_JUIN As Double

    'Déclaration des variables publiques
    'Pointeurs de tableaux

    Public upLgHr As Integer
    ''' <summary>
    ''' TableauEquationDuTemps sets upEqTp to 366 and TableauHeuresLégales sets upEqTpHL to 96
    ''' before their ReDim; every other counter here starts at 0 until assigned. A counter is the
    ''' top index, so ReDim X(upX) gives upX + 1 elements, index 0 included.
    ''' </summary>
    Public upAABB As Integer
    Public upEqTp As Integer
    Public upEqTpHL As Integer
    Public upMTMinac As Integer 'Méridienne inactive
    Public upCoEqtp As Integer
    Public upMinMer As Integer
    Public upMinMerInac As Integer 'Méridienne inactive
    Public upTBi As Integer
    'valeur max de l'index du tableau. = Nombre d'heures.
    Public upHBABY As Integer
    Public upHITAL As Integer
    Public upCooTbi As Integer
    Public upAni As Integer
    Public upTBAzi As Integer
    Public upTBHt As Integer
    Public upDS As Integer

    'Tableaux de 1 à upXXXX
    Public lgHr() As LiHo
    ''' <summary>
    ''' A single LiHo value, not an array. Assigning lgHr(i) to it copies the whole structure, so
    ''' changes made through LiHor do not reach lgHr until it is assigned back.
    ''' </summary>
    Public LiHor As LiHo
    Public AABB() As AaBbLiHo
    ''' <summary>
    ''' EqTp and EqTpHL are Nothing until TableauEquationDuTemps and TableauHeuresLégales run, and
    ''' indexing either before that throws a NullReferenceException. Each call of those routines
    ''' replaces the whole array.
    ''' </summary>
    Public EqTp() As Eqt
    Public EqTpHL() As Eqt
    Public MTMinac() As MéridienneInac 'Mérididenne inactive
    Public CoEqTp() As CourbeEqt
    Public MinMer() As MinutMeri
    Public MinMerInac() As MinutMeriInac 'Méridienne inactive
    Public TBi() As TeBait
    Public CooTbi() As HeuresDiverses
    Public Ani() As Anivers ' Tableau de Anneaux verticaux pour obtenir une droite d'anniv
    Public DS() As Sidérale
    ''' <summary>
    ''' Unlike most arrays above, Verticales and Horizontales have no up counter in this module, so
    ''' their size has to be read with UBound. They are Nothing until a ReDim.
    ''' </summary>
    Public Verticales() As DroitesVerticales
    Public Horizontales() As DroitesHorizontales

    'tableau tabulaire
    Public TBAzi(Cx, Cy) As Azimut
    ''' <summary>
    ''' The bounds Cx and Cy are read when the module is initialised, before anything can assign
    ''' them, so both are 0 then and TBAzi and TBHt start with the single element (0, 0). Changing
    ''' Cx or Cy afterwards resizes nothing; only a ReDim does.
    ''' </summary>
    Public TBHt(Cx, Cy) As CoHt

    'Tableaux Italiques et Babyloniques
    Public HBABY(Col, lig) As Babylonique
    ''' <summary>
    ''' Col and lig, declared below without initialisers, are likewise still 0 when these bounds are
    ''' read, so HBABY and HITAL also begin as single-element arrays whatever Col and lig are later
    ''' set to.
    ''' </summary>
    Public HITAL(Col, lig) As Italique

    'Variables publiques
    Public Col As Integer
    Public lig As Integer
    Public Keyascii As String
    Public Lieudit As String
    Public Report As Double
    ''' <summary>
    ''' Declared with an accented è. PremiereHeure and DerniereHeure further down, spelled without
    ''' it, are different variables of type Double, so a slip in the accent silently reads or writes
    ''' the other one.
    ''' </summary>
    Public PremièreHeure As String
    Public DernièreHeure As String

    'Variables Textes pour la composition des heures
    Public Tx1 As String
    ''' <summary>
    ''' Tx1 to Tx4 are scratch space for the three Formater routines and keep the parts of the last
    ''' angle formatted; Tx5 and Tx6 are not used by them. Because these are Strings, assigning a
    ''' number to one converts it to text in the current culture.
    ''' </summary>
    Public Tx2 As String
    Public Tx3 As String
    Public Tx4 As String
    Public Tx5 As String
    Public Tx6 As String
    Public Année As String
    'Variables Réels pour le calcul
    Public Epsilon As Double
    Public cMaE As Double
    Public Latitude As Double
    Public Longitude As Double
    Public Déclinaison As Double
    Public St As Double
    Public Sst As Double
    Public CompareSst As Double
    Public Sd As Double
    Public AtSst As Double
    Public xCe As Double
    Public yCe As Double
    Public xSd As Double
    Public ySd As Double
    ''' <summary>
    ''' The unaccented Doubles, distinct from the String PremièreHeure and DernièreHeure above;
    ''' assigning one spelling to the other compiles and converts through text.
    ''' </summary>
    Public PremiereHeure As Double
    Public DerniereHeure As Double
    Public Plage1PremHeure As Double
    Public Plage1DerHeure As Double
    Public Plage2PremHeure As Double
    Public Plage2DerHeure As Double
    Public HeureLever As Double
    Public HeureCoucher As Double
    Public DeltaCoucherLever As Double
    Public incHeure As Double
    Public HeureTemporaire As Double

    'Déclinaisons
    Public DecliDec As Double
    ''' <summary>
    ''' A second set of seven date declinations, separate from JP_DECE to JP_JUIN above. Assigning
    ''' one set does not change the other, and both start at 0.
    ''' </summary>
    Public DecliJanNov As Double
    Public DecliFevOct As Double
    Public DecliMarSep As Double
    Public DecliAvrAou As Double
    Public DecliMaiJuil As Double
    Public DecliJuin As Double

    Public Atab As Double
    Public TanAtab As Double
    Public AnHo As Double
    Public CosAnho As Double
    Public TanAnHo As Double
    Public CotAnHo As Double
    Public Angle As Double
    ''' <summary>
    ''' SinLat, CosLat, TanLat and the Dec values beside them are plain stored numbers. Nothing in
    ''' this module updates them when Latitude or Déclinaison changes, so they hold whatever was
    ''' last assigned.
    ''' </summary>
    Public SinLat As Double
    Public CosLat As Double
    Public TanLat As Double
    Public SinDec As Double
    Public CosDec As Double
    Public TanDec As Double
    'Lignes de référence
    Public LimRDec As Double
    'Longitude calculé pour méridienne
    Public LgCor As Double
    'Correction de Longiture pour le Cadran de Paris
    Public lgCorrection As Double
    'Réduction de l'Equat.Ciel en Mérid.
    Public EpsiGrw As Double
    '2ème Partie Heures->Ombres,Coordonnées...
    Public HeureDemandée As Double
    ''' <summary>
    ''' Text, while HeureDemandée above is a Double; the two are separate and nothing here converts
    ''' one into the other.
    ''' </summary>
    Public HLégaleDemandée As String
    Public Origine As Double
    Public Gisement As Double
    Public RpTg As Double
    Public DeltaHorizon As Double
    Public LimiteHorizon As Double
    Public AlphaLevCouch As Double
    Public Limite2Plages As Double
    Public NbPages As Single
    Public LigneTab As Integer ' Nombre de Lignes sur la BMP tabulaire
    'Anniversaires
    Public AniLieuDit As String
    Public AniHMax As Double
    Public AniHmin As Double
    Public AniHMax1 As Double
    Public AniHmin1 As Double
    Public AniHMax2 As Double
    Public AniHmin2 As Double
    Public AniReport As Double
    Public AniHouV As String
    Public AniRapp As String
    Public AniReportStyle As String
    ''' <summary>
    ''' AniPremH, AniLPh, AniDerH and AniLDh are text, while the AniHMax and AniHmin values above
    ''' are Double. The two groups are independent and nothing here keeps them consistent.
    ''' </summary>
    Public AniPremH As String
    Public AniLPh As String
    Public AniDerH As String
    Public AniLDh As String
    'Récupérer en lecture fichier, rapidité et pour éviter un calcul
    'déjà effectué.
    Public RécupLat As Double
    Public RécupLong As Double
    Public RécupDécli As Double
    Public RécupPosStyle As Double
    Public LargeurTable As Double
    Public HauteurTable As Double
    Public DistSdBordG As Double
    Public DistSdBordH As Double
    Public CbG As Double
    Public CbH As Double
    Public SDbG As Double
    Public SDbH As Double
    ''' <summary>
    ''' RécupLargeur to RécupSDBH are String, while LargeurTable, HauteurTable and the other
    ''' measures above are Double, so moving a value between the two groups converts it through text
    ''' in the current culture.
    ''' </summary>
    Public RécupLargeur As String
    Public RécupHauteur As String
    Public RécupSDBG As String
    Public RécupSDBH As String
    ''' <summary>
    ''' Cx and Cy are read as bounds of TBAzi and TBHt only during module initialisation. The Cx and
    ''' Cy fields inside MinutMeri are separate members and unrelated to these.
    ''' </summary>
    Public Cx As Integer
    Public Cy As Integer
    'Traitement 2pages-------------------------
    Public LgMinTrans As Double
    Public LgMaxTrans As Double
    Public LgMinTrans1 As Double
    Public LgMaxTrans1 As Double
    Public LgMinTrans2 As Double
    Public LgMaxTrans2 As Double

    Public Obliquité As String
    Public CerclePolaire As String
    ''' <summary>
    ''' Starts True; every other flag below starts False.
    ''' </summary>
    Public flagOptDegSex As Boolean = True '17/04/2021
    Public CentrePosition As Integer
    Public NbHeures As Integer
    Public NbHeures2 As Integer

    ''' <summary>
    ''' These hold ten zeros until a Formater routine overwrites them. FormaterTemporaire writes
    ''' HeFoTe, FormaterHeure writes HeFo1 and HeFo2, and FormaterHMS writes HeFo3.
    ''' </summary>
    Public HeFoTe As String = ("0000000000")
    Public HeFo1 As String = ("0000000000")
    Public HeFo2 As String = ("0000000000")
    Public HeFo3 As String = ("0000000000")

    ''' <summary>
    ''' (3 + 1) is evaluated when the module is initialised, so OmbreCoef starts at 4.0. As a Public
    ''' field rather than a Const, any code may change it afterwards.
    ''' </summary>
    Public OmbreCoef As Double = (3 + 1) ' Coefficient entre la heuteur du style et la longueur de l'ombre

    'flag possibles---------------------------------------------
    Public flagDecliEO As Boolean
    Public flagLigneDeclinaison As Boolean
    Public flagMeridienne As Boolean
    Public flagTemporaire As Boolean
    Public flagMatinSoir As Boolean
    Public flagBoréal As Boolean
    Public flagAustral As Boolean
    Public flagSud As Boolean
    Public flagEst As Boolean
    Public flagGreenwich As Boolean
    Public flagHeureLégale As Boolean
    Public flagHeuresLégales As Boolean
    ''' <summary>
    ''' FlagHemiNord and FlagHemiSud are independent Booleans, as are flagBoréal and flagAustral
    ''' above, so nothing here stops both of a pair from being True, or both False.
    ''' </summary>
    Public FlagHemiNord As Boolean
    Public FlagHemiSud As Boolean
    Public flagMatin As Boolean
    Public flagSoir As Boolean
    Public flagErrLong As Boolean
    Public flagErrDécli As Boolean
    Public flagMéridional As Boolean
    Public flagSeptentrional As Boolean
    Public flag2PlagesHr As Boolean
    Public flagImpStyleFait As Boolean
    Public flagCooHr As Boolean
    Public flagSidérales As Boolean
    Public flagBissextile As Boolean
    Public flagCHCallTableFait As Boolean
    Public flagHSCallTableFait As Boolean
    Public flagCentreOut As Boolean
    Public flagYesNo1Plage As Boolean
    Public flagYesNo2Plages As Boolean
    Public flag2plagesOK As Boolean
    Public flagAni1plage As Boolean
    Public flagAni2plages As Boolean
    Public FlagSauteDécision As Boolean
    Public flagSDBG As Boolean
    Public flagSDBH As Boolean
    Public FlagCalculTableOk As Boolean
    Public flagColorVar As Boolean
    Public flagParam As Boolean

    ''' <summary>
    ''' Fills EqTp with one row per day of a common year: index n is day n, so 59 is 28 February, 60
    ''' is 1 March and 365 is 31 December. There is no 29 February row, and ReDim leaves index 0 at
    ''' its defaults. Only EqDate and EqDeclinaison are set; EqCorrection, EqHeure and the other
    ''' fields stay Nothing or 0. Calling it again rebuilds the array and drops anything stored in
    ''' it since.
    ''' </summary>
    Public Sub TableauEquationDuTemps()
        ' 366 rows means the 365 days plus a repeat of 1 January at the end; it is not a leap-year
        ' row.
        upEqTp = 366 '1 à 366, Ne tiens pas compte des années bissextiles!!
        ' ReDim without Preserve builds a new array of 367 Eqt values with every field reset, then
        ' points EqTp at it. Nothing from the previous array is carried over.
        ReDim EqTp(upEqTp) 'Ajusté pour l'année 2018
        ' With on an array element writes straight into that slot, because an array element is a
        ' variable. Copying the Eqt into a local first would change only the copy, since Eqt is a
        ' structure.
        With EqTp(1)
            .EqDate = "01 Janvier"
            ' Declinations are text: a sign, one or two digits of degrees, °, then always two
            ' digits of minutes and '. The sign applies to the whole value, so "-22°59'" is -(22 +
            ' 59/60) = -22.983 degrees.
            .EqDeclinaison = "-22°59'"
        End With

        ' Through January the negative value shrinks in magnitude, by 5 arcminutes a day at the
        ' start and 17 by 31 January (index 31, -17°21').
        With EqTp(2)
            .EqDate = "02 Janvier"
            .EqDeclinaison = "-22°54'"
        End With

        With EqTp(3)
            .EqDate = "03 Janvier"
            .EqDeclinaison = "-22°48'"
        End With

        With EqTp(4)
            .EqDate = "04 Janvier"
            .EqDeclinaison = "-22°42'"
        End With

        With EqTp(5)
            .EqDate = "05 Janvier"
            .EqDeclinaison = "-22°36'"
        End With

        With EqTp(6)
            .EqDate = "06 Janvier"
            .EqDeclinaison = "-22°29'"
        End With

        With EqTp(7)
            .EqDate = "07 Janvier"
            .EqDeclinaison = "-22°21'"
        End With

        With EqTp(8)
            .EqDate = "08 Janvier"
            .EqDeclinaison = "-22°13'"
        End With

        With EqTp(9)
            .EqDate = "09 Janvier"
            .EqDeclinaison = "-22°05'"
        End With

        With EqTp(10)
            .EqDate = "10 Janvier"
            .EqDeclinaison = "-21°56'"
        End With

        With EqTp(11)
            .EqDate = "11 Janvier"
            .EqDeclinaison = "-21°47'"
        End With

        With EqTp(12)
            .EqDate = "12 Janvier"
            .EqDeclinaison = "-21°37'"
        End With

        With EqTp(13)
            .EqDate = "13 Janvier"
            .EqDeclinaison = "-21°27'"
        End With

        With EqTp(14)
            .EqDate = "14 Janvier"
            .EqDeclinaison = "-21°17'"
        End With

        With EqTp(15)
            .EqDate = "15 Janvier"
            .EqDeclinaison = "-21°06'"
        End With

        With EqTp(16)
            .EqDate = "16 Janvier"
            .EqDeclinaison = "-20°55'"
        End With

        With EqTp(17)
            .EqDate = "17 Janvier"
            .EqDeclinaison = "-20°43'"
        End With

        With EqTp(18)
            .EqDate = "18 Janvier"
            .EqDeclinaison = "-20°31'"
        End With

        With EqTp(19)
            .EqDate = "19 Janvier"
            .EqDeclinaison = "-20°19'"
        End With

        With EqTp(20)
            .EqDate = "20 Janvier"
            .EqDeclinaison = "-20°06'"
        End With

        With EqTp(21)
            .EqDate = "21 Janvier"
            .EqDeclinaison = "-19°53'"
        End With

        With EqTp(22)
            .EqDate = "22 Janvier"
            .EqDeclinaison = "-19°39'"
        End With

        With EqTp(23)
            .EqDate = "23 Janvier"
            .EqDeclinaison = "-19°25'"
        End With

        With EqTp(24)
            .EqDate = "24 Janvier"
            .EqDeclinaison = "-19°11'"
        End With

        With EqTp(25)
            .EqDate = "25 Janvier"
            .EqDeclinaison = "-18°56'"
        End With

        With EqTp(26)
            .EqDate = "26 Janvier"
            .EqDeclinaison = "-18°41'"
        End With

        With EqTp(27)
            .EqDate = "27 Janvier"
            .EqDeclinaison = "-18°26'"
        End With

        With EqTp(28)
            .EqDate = "28 Janvier"
            .EqDeclinaison = "-18°10'"
        End With

        With EqTp(29)
            .EqDate = "29 Janvier"
            .EqDeclinaison = "-17°54'"
        End With

        With EqTp(30)
            .EqDate = "30 Janvier"
            .EqDeclinaison = "-17°38'"
        End With

        With EqTp(31)
            .EqDate = "31 Janvier"
            .EqDeclinaison = "-17°21'"
        End With

        ' 1 February is index 32, the 31 days of January plus one. Through February the value
        ' rises by 17 to 23 arcminutes a day and stays negative.
        With EqTp(32)
            .EqDate = "01 Février"
            .EqDeclinaison = "-17°04'"
        End With

        With EqTp(33)
            .EqDate = "02 Février"
            .EqDeclinaison = "-16°47'"
        End With

        With EqTp(34)
            .EqDate = "03 Février"
            .EqDeclinaison = "-16°29'"
        End With

        With EqTp(35)
            .EqDate = "04 Février"
            .EqDeclinaison = "-16°11'"
        End With

        With EqTp(36)
            .EqDate = "05 Février"
            .EqDeclinaison = "-15°53'"
        End With

        With EqTp(37)
            .EqDate = "06 Février"
            .EqDeclinaison = "-15°35'"
        End With

        With EqTp(38)
            .EqDate = "07 Février"
            .EqDeclinaison = "-15°16'"
        End With

        With EqTp(39)
            .EqDate = "08 Février"
            .EqDeclinaison = "-14°57'"
        End With

        With EqTp(40)
            .EqDate = "09 Février"
            .EqDeclinaison = "-14°38'"
        End With

        With EqTp(41)
            .EqDate = "10 Février"
            .EqDeclinaison = "-14°19'"
        End With

        With EqTp(42)
            .EqDate = "11 Février"
            .EqDeclinaison = "-13°59'"
        End With

        With EqTp(43)
            .EqDate = "12 Février"
            .EqDeclinaison = "-13°39'"
        End With

        With EqTp(44)
            .EqDate = "13 Février"
            .EqDeclinaison = "-13°19'"
        End With

        With EqTp(45)
            .EqDate = "14 Février"
            .EqDeclinaison = "-12°59'"
        End With

        With EqTp(46)
            .EqDate = "15 Février"
            .EqDeclinaison = "-12°38'"
        End With

        With EqTp(47)
            .EqDate = "16 Février"
            .EqDeclinaison = "-12°18'"
        End With

        With EqTp(48)
            .EqDate = "17 Février"
            .EqDeclinaison = "-11°57'"
        End With

        With EqTp(49)
            .EqDate = "18 Février"
            .EqDeclinaison = "-11°36'"
        End With

        With EqTp(50)
            .EqDate = "19 Février"
            .EqDeclinaison = "-11°14'"
        End With

        With EqTp(51)
            .EqDate = "20 Février"
            .EqDeclinaison = "-10°53'"
        End With

        With EqTp(52)
            .EqDate = "21 Février"
            .EqDeclinaison = "-10°31'"
        End With

        With EqTp(53)
            .EqDate = "22 Février"
            .EqDeclinaison = "-10°09'"
        End With

        With EqTp(54)
            .EqDate = "23 Février"
            .EqDeclinaison = "-9°47'"
        End With

        With EqTp(55)
            .EqDate = "24 Février"
            .EqDeclinaison = "-9°25'"
        End With

        With EqTp(56)
            .EqDate = "25 Février"
            .EqDeclinaison = "-9°03'"
        End With

        With EqTp(57)
            .EqDate = "26 Février"
            .EqDeclinaison = "-8°41'"
        End With

        With EqTp(58)
            .EqDate = "27 Février"
            .EqDeclinaison = "-8°18'"
        End With

        With EqTp(59)
            .EqDate = "28 Février"
            .EqDeclinaison = "-7°55'"
        End With

        ' Index 60 is 1 March only in a common year. A leap-year day number used directly as an
        ' index lands one row late from here on: day 61 of a leap year (1 March) would read "02
        ' Mars" and -7°04'.
        With EqTp(60)
            .EqDate = "01 Mars"
            .EqDeclinaison = "-7°26'"
        End With

        With EqTp(61)
            .EqDate = "02 Mars"
            .EqDeclinaison = "-7°04'"
        End With

        With EqTp(62)
            .EqDate = "03 Mars"
            .EqDeclinaison = "-6°41'"
        End With

        With EqTp(63)
            .EqDate = "04 Mars"
            .EqDeclinaison = "-6°17'"
        End With

        With EqTp(64)
            .EqDate = "05 Mars"
            .EqDeclinaison = "-5°54'"
        End With

        With EqTp(65)
            .EqDate = "06 Mars"
            .EqDeclinaison = "-5°31'"
        End With

        With EqTp(66)
            .EqDate = "07 Mars"
            .EqDeclinaison = "-5°08'"
        End With

        With EqTp(67)
            .EqDate = "08 Mars"
            .EqDeclinaison = "-4°44'"
        End With

        With EqTp(68)
            .EqDate = "09 Mars"
            .EqDeclinaison = "-4°21'"
        End With

        With EqTp(69)
            .EqDate = "10 Mars"
            .EqDeclinaison = "-3°57'"
        End With

        With EqTp(70)
            .EqDate = "11 Mars"
            .EqDeclinaison = "-3°34'"
        End With

        With EqTp(71)
            .EqDate = "12 Mars"
            .EqDeclinaison = "-3°10'"
        End With

        With EqTp(72)
            .EqDate = "13 Mars"
            .EqDeclinaison = "-2°47'"
        End With

        With EqTp(73)
            .EqDate = "14 Mars"
            .EqDeclinaison = "-2°23'"
        End With

        With EqTp(74)
            .EqDate = "15 Mars"
            .EqDeclinaison = "-1°59'"
        End With

        With EqTp(75)
            .EqDate = "16 Mars"
            .EqDeclinaison = "-1°35'"
        End With

        With EqTp(76)
            .EqDate = "17 Mars"
            .EqDeclinaison = "-1°12'"
        End With

        With EqTp(77)
            .EqDate = "18 Mars"
            ' Read the sign from the first character, not from the degree number. Here the degrees
            ' are 0, so taking degrees first and then adding minutes would lose the minus:
            ' "-0°48'" must give -0.8 degrees, not +0.8. The same holds for every entry from
            ' -0°59' to -0°01'.
            .EqDeclinaison = "-0°48'"
        End With

        With EqTp(78)
            .EqDate = "19 Mars"
            .EqDeclinaison = "-0°24'"
        End With

        With EqTp(79)
            .EqDate = "20 Mars"
            ' The sign changes from minus to plus between 19 and 20 March (index 78 to 79).
            .EqDeclinaison = "+0°01'"
        End With

        ' 21 March is index 80 (31 + 28 + 21). Its +0°23' is 0.3833 degrees, or about 0.00669 rad
        ' with JP_DDR, so its sine is close to zero.
        With EqTp(80)
            .EqDate = "21 Mars"
            .EqDeclinaison = "+0°23'"
        End With

        With EqTp(81)
            .EqDate = "22 Mars"
            .EqDeclinaison = "+0°47'"
        End With

        With EqTp(82)
            .EqDate = "23 Mars"
            .EqDeclinaison = "+1°10'"
        End With

        With EqTp(83)
            .EqDate = "24 Mars"
            .EqDeclinaison = "+1°34'"
        End With

        With EqTp(84)
            .EqDate = "25 Mars"
            .EqDeclinaison = "+1°58'"
        End With

        With EqTp(85)
            .EqDate = "26 Mars"
            .EqDeclinaison = "+2°21'"
        End With

        With EqTp(86)
            .EqDate = "27 Mars"
            .EqDeclinaison = "+2°45'"
        End With

        With EqTp(87)
            .EqDate = "28 Mars"
            .EqDeclinaison = "+3°08'"
        End With

        With EqTp(88)
            .EqDate = "29 Mars"
            .EqDeclinaison = "+3°32'"
        End With

        With EqTp(89)
            .EqDate = "30 Mars"
            .EqDeclinaison = "+3°55'"
        End With

        With EqTp(90)
            .EqDate = "31 Mars"
            .EqDeclinaison = "+4°18'"
        End With

        ' 1 April is index 91. From late March through April the value grows by about 18 to 24
        ' arcminutes a day, reaching +14°53' on 30 April (index 120).
        With EqTp(91)
            .EqDate = "01 Avril"
            .EqDeclinaison = "+4°41'"
        End With

        With EqTp(92)
            .EqDate = "02 Avril"
            .EqDeclinaison = "+5°04'"
        End With

        With EqTp(93)
            .EqDate = "03 Avril"
            .EqDeclinaison = "+5°27'"
        End With

        With EqTp(94)
            .EqDate = "04 Avril"
            .EqDeclinaison = "+5°50'"
        End With

        With EqTp(95)
            .EqDate = "05 Avril"
            .EqDeclinaison = "+6°13'"
        End With

        With EqTp(96)
            .EqDate = "06 Avril"
            .EqDeclinaison = "+6°36'"
        End With

        With EqTp(97)
            .EqDate = "07 Avril"
            .EqDeclinaison = "+6°58'"
        End With

        With EqTp(98)
            .EqDate = "08 Avril"
            .EqDeclinaison = "+7°21'"
        End With

        With EqTp(99)
            .EqDate = "09 Avril"
            .EqDeclinaison = "+7°43'"
        End With

        With EqTp(100)
            .EqDate = "10 Avril"
            .EqDeclinaison = "+8°05'"
        End With

        With EqTp(101)
            .EqDate = "11 Avril"
            .EqDeclinaison = "+8°27'"
        End With

        With EqTp(102)
            .EqDate = "12 Avril"
            .EqDeclinaison = "+8°49'"
        End With

        With EqTp(103)
            .EqDate = "13 Avril"
            .EqDeclinaison = "+9°11'"
        End With

        With EqTp(104)
            .EqDate = "14 Avril"
            .EqDeclinaison = "+9°33'"
        End With

        With EqTp(105)
            .EqDate = "15 Avril"
            .EqDeclinaison = "+9°54'"
        End With

        ' From here the degree part has two digits, so the text is seven characters ("+10°15'")
        ' instead of six ("+9°54'"). Parsing has to locate the ° and ' signs rather than read
        ' fixed positions; +10°15' then gives 10 + 15/60 = 10.25 degrees.
        With EqTp(106)
            .EqDate = "16 Avril"
            .EqDeclinaison = "+10°15'"
        End With

        With EqTp(107)
            .EqDate = "17 Avril"
            .EqDeclinaison = "+10°37'"
        End With

        With EqTp(108)
            .EqDate = "18 Avril"
            .EqDeclinaison = "+10°58'"
        End With

        With EqTp(109)
            .EqDate = "19 Avril"
            .EqDeclinaison = "+11°18'"
        End With

        With EqTp(110)
            .EqDate = "20 Avril"
            .EqDeclinaison = "+11°39'"
        End With

        With EqTp(111)
            .EqDate = "21 Avril"
            .EqDeclinaison = "+11°59'"
        End With

        With EqTp(112)
            .EqDate = "22 Avril"
            .EqDeclinaison = "+12°20'"
        End With

        With EqTp(113)
            .EqDate = "23 Avril"
            .EqDeclinaison = "+12°40'"
        End With

        With EqTp(114)
            .EqDate = "24 Avril"
            .EqDeclinaison = "+12°59'"
        End With

        With EqTp(115)
            .EqDate = "25 Avril"
            .EqDeclinaison = "+13°19'"
        End With

        With EqTp(116)
            .EqDate = "26 Avril"
            .EqDeclinaison = "+13°38'"
        End With

        With EqTp(117)
            .EqDate = "27 Avril"
            .EqDeclinaison = "+13°57'"
        End With

        With EqTp(118)
            .EqDate = "28 Avril"
            .EqDeclinaison = "+14°16'"
        End With

        With EqTp(119)
            .EqDate = "29 Avril"
            .EqDeclinaison = "+14°35'"
        End With

        With EqTp(120)
            .EqDate = "30 Avril"
            .EqDeclinaison = "+14°53'"
        End With

        ' 1 May is index 121. The daily steps fall through May from about 18 arcminutes to 8 as
        ' the value nears its June maximum.
        With EqTp(121)
            .EqDate = "01 Mai"
            .EqDeclinaison = "+15°12'"
        End With

        With EqTp(122)
            .EqDate = "02 Mai"
            .EqDeclinaison = "+15°29'"
        End With

        With EqTp(123)
            .EqDate = "03 Mai"
            .EqDeclinaison = "+15°47'"
        End With

        With EqTp(124)
            .EqDate = "04 Mai"
            .EqDeclinaison = "+16°05'"
        End With

        With EqTp(125)
            .EqDate = "05 Mai"
            .EqDeclinaison = "+16°22'"
        End With

        With EqTp(126)
            .EqDate = "06 Mai"
            .EqDeclinaison = "+16°39'"
        End With

        With EqTp(127)
            .EqDate = "07 Mai"
            .EqDeclinaison = "+16°55'"
        End With

        With EqTp(128)
            .EqDate = "08 Mai"
            .EqDeclinaison = "+17°12'"
        End With

        With EqTp(129)
            .EqDate = "09 Mai"
            .EqDeclinaison = "+17°28'"
        End With

        With EqTp(130)
            .EqDate = "10 Mai"
            .EqDeclinaison = "+17°43'"
        End With

        With EqTp(131)
            .EqDate = "11 Mai"
            .EqDeclinaison = "+17°59'"
        End With

        With EqTp(132)
            .EqDate = "12 Mai"
            .EqDeclinaison = "+18°14'"
        End With

        With EqTp(133)
            .EqDate = "13 Mai"
            .EqDeclinaison = "+18°29'"
        End With

        With EqTp(134)
            .EqDate = "14 Mai"
            .EqDeclinaison = "+18°43'"
        End With

        With EqTp(135)
            .EqDate = "15 Mai"
            .EqDeclinaison = "+18°57'"
        End With

        With EqTp(136)
            .EqDate = "16 Mai"
            .EqDeclinaison = "+19°11'"
        End With

        With EqTp(137)
            .EqDate = "17 Mai"
            .EqDeclinaison = "+19°25'"
        End With

        With EqTp(138)
            .EqDate = "18 Mai"
            .EqDeclinaison = "+19°38'"
        End With

        With EqTp(139)
            .EqDate = "19 Mai"
            .EqDeclinaison = "+19°51'"
        End With

        With EqTp(140)
            .EqDate = "20 Mai"
            .EqDeclinaison = "+20°03'"
        End With

        ' 21 May is index 141 (+20°16'), 7 arcminutes below 21 July at index 202 (+20°23').
        With EqTp(141)
            .EqDate = "21 Mai"
            .EqDeclinaison = "+20°16'"
        End With

        With EqTp(142)
            .EqDate = "22 Mai"
            .EqDeclinaison = "+20°28'"
        End With

        With EqTp(143)
            .EqDate = "23 Mai"
            .EqDeclinaison = "+20°39'"
        End With

        With EqTp(144)
            .EqDate = "24 Mai"
            .EqDeclinaison = "+20°50'"
        End With

        With EqTp(145)
            .EqDate = "25 Mai"
            .EqDeclinaison = "+21°01'"
        End With

        With EqTp(146)
            .EqDate = "26 Mai"
            .EqDeclinaison = "+21°11'"
        End With

        With EqTp(147)
            .EqDate = "27 Mai"
            .EqDeclinaison = "+21°22'"
        End With

        With EqTp(148)
            .EqDate = "28 Mai"
            .EqDeclinaison = "+21°31'"
        End With

        With EqTp(149)
            .EqDate = "29 Mai"
            .EqDeclinaison = "+21°41'"
        End With

        With EqTp(150)
            .EqDate = "30 Mai"
            .EqDeclinaison = "+21°49'"
        End With

        With EqTp(151)
            .EqDate = "31 Mai"
            .EqDeclinaison = "+21°58'"
        End With

        ' 1 June is index 152. The June steps keep shrinking, from 8 arcminutes on the first day
        ' to 0 around 20 June.
        With EqTp(152)
            .EqDate = "01 Juin"
            .EqDeclinaison = "+22°06'"
        End With

        With EqTp(153)
            .EqDate = "02 Juin"
            .EqDeclinaison = "+22°14'"
        End With

        With EqTp(154)
            .EqDate = "03 Juin"
            .EqDeclinaison = "+22°21'"
        End With

        With EqTp(155)
            .EqDate = "04 Juin"
            .EqDeclinaison = "+22°28'"
        End With

        With EqTp(156)
            .EqDate = "05 Juin"
            .EqDeclinaison = "+22°35'"
        End With

        With EqTp(157)
            .EqDate = "06 Juin"
            .EqDeclinaison = "+22°41'"
        End With

        With EqTp(158)
            .EqDate = "07 Juin"
            .EqDeclinaison = "+22°47'"
        End With

        With EqTp(159)
            .EqDate = "08 Juin"
            .EqDeclinaison = "+22°53'"
        End With

        With EqTp(160)
            .EqDate = "09 Juin"
            .EqDeclinaison = "+22°58'"
        End With

        With EqTp(161)
            .EqDate = "10 Juin"
            .EqDeclinaison = "+23°02'"
        End With

        With EqTp(162)
            .EqDate = "11 Juin"
            .EqDeclinaison = "+23°06'"
        End With

        With EqTp(163)
            .EqDate = "12 Juin"
            .EqDeclinaison = "+23°10'"
        End With

        With EqTp(164)
            .EqDate = "13 Juin"
            .EqDeclinaison = "+23°14'"
        End With

        With EqTp(165)
            .EqDate = "14 Juin"
            .EqDeclinaison = "+23°17'"
        End With

        ' From 15 to 26 June (indexes 166 to 177) neighbouring rows differ by at most 2
        ' arcminutes. A search from a June declination text back to a date can therefore match
        ' several adjacent days, and a scan from index 1 upward returns the earliest.
        With EqTp(166)
            .EqDate = "15 Juin"
            .EqDeclinaison = "+23°19'"
        End With

        With EqTp(167)
            .EqDate = "16 Juin"
            .EqDeclinaison = "+23°21'"
        End With

        With EqTp(168)
            .EqDate = "17 Juin"
            .EqDeclinaison = "+23°23'"
        End With

        With EqTp(169)
            .EqDate = "18 Juin"
            .EqDeclinaison = "+23°25'"
        End With

        With EqTp(170)
            .EqDate = "19 Juin"
            .EqDeclinaison = "+23°26'"
        End With

        With EqTp(171)
            .EqDate = "20 Juin"
            .EqDeclinaison = "+23°26'"
        End With

        With EqTp(172)
            ' The largest value, +23°26', holds on indexes 170 to 173 (19 to 22 June). The
            ' smallest, -23°26', holds on indexes 354 to 356 (20 to 22 December). No entry goes
            ' beyond that magnitude.
            .EqDate = "21 Juin"
            .EqDeclinaison = "+23°26'"
        End With

        With EqTp(173)
            .EqDate = "22 Juin"
            .EqDeclinaison = "+23°26'"
        End With

        With EqTp(174)
            .EqDate = "23 Juin"
            .EqDeclinaison = "+23°25'"
        End With

        With EqTp(175)
            .EqDate = "24 Juin"
            .EqDeclinaison = "+23°24'"
        End With

        With EqTp(176)
            .EqDate = "25 Juin"
            .EqDeclinaison = "+23°22'"
        End With

        With EqTp(177)
            .EqDate = "26 Juin"
            .EqDeclinaison = "+23°21'"
        End With

        With EqTp(178)
            .EqDate = "27 Juin"
            .EqDeclinaison = "+23°18'"
        End With

        With EqTp(179)
            .EqDate = "28 Juin"
            .EqDeclinaison = "+23°15'"
        End With

        With EqTp(180)
            .EqDate = "29 Juin"
            .EqDeclinaison = "+23°12'"
        End With

        With EqTp(181)
            .EqDate = "30 Juin"
            .EqDeclinaison = "+23°09'"
        End With

        ' 1 July is index 182. After the solstice the value falls, by 5 arcminutes a day early in
        ' July and 15 by the end (+18°10' on 31 July, index 212).
        With EqTp(182)
            .EqDate = "01 Juillet"
            .EqDeclinaison = "+23°05'"
        End With

        With EqTp(183)
            .EqDate = "02 Juillet"
            .EqDeclinaison = "+23°00'"
        End With

        With EqTp(184)
            .EqDate = "03 Juillet"
            .EqDeclinaison = "+22°55'"
        End With

        With EqTp(185)
            .EqDate = "04 Juillet"
            .EqDeclinaison = "+22°50'"
        End With

        With EqTp(186)
            .EqDate = "05 Juillet"
            .EqDeclinaison = "+22°45'"
        End With

        With EqTp(187)
            .EqDate = "06 Juillet"
            .EqDeclinaison = "+22°39'"
        End With

        With EqTp(188)
            .EqDate = "07 Juillet"
            .EqDeclinaison = "+22°32'"
        End With

        With EqTp(189)
            .EqDate = "08 Juillet"
            .EqDeclinaison = "+22°26'"
        End With

        With EqTp(190)
            .EqDate = "09 Juillet"
            .EqDeclinaison = "+22°18'"
        End With

        With EqTp(191)
            .EqDate = "10 Juillet"
            .EqDeclinaison = "+22°11'"
        End With

        With EqTp(192)
            .EqDate = "11 Juillet"
            .EqDeclinaison = "+22°03'"
        End With

        With EqTp(193)
            .EqDate = "12 Juillet"
            .EqDeclinaison = "+21°55'"
        End With

        With EqTp(194)
            .EqDate = "13 Juillet"
            .EqDeclinaison = "+21°46'"
        End With

        With EqTp(195)
            .EqDate = "14 Juillet"
            .EqDeclinaison = "+21°37'"
        End With

        With EqTp(196)
            .EqDate = "15 Juillet"
            .EqDeclinaison = "+21°27'"
        End With

        With EqTp(197)
            .EqDate = "16 Juillet"
            .EqDeclinaison = "+21°18'"
        End With

        With EqTp(198)
            .EqDate = "17 Juillet"
            .EqDeclinaison = "+21°08'"
        End With

        With EqTp(199)
            .EqDate = "18 Juillet"
            .EqDeclinaison = "+20°57'"
        End With

        With EqTp(200)
            .EqDate = "19 Juillet"
            .EqDeclinaison = "+20°46'"
        End With

        With EqTp(201)
            .EqDate = "20 Juillet"
            .EqDeclinaison = "+20°35'"
        End With

        ' 21 July is index 202. Converted, +20°23' is 20.3833 degrees, or about 0.35576 rad after
        ' JP_DDR.
        With EqTp(202)
            .EqDate = "21 Juillet"
            .EqDeclinaison = "+20°23'"
        End With

        With EqTp(203)
            .EqDate = "22 Juillet"
            .EqDeclinaison = "+20°12'"
        End With

        With EqTp(204)
            .EqDate = "23 Juillet"
            .EqDeclinaison = "+19°59'"
        End With

        With EqTp(205)
            .EqDate = "24 Juillet"
            .EqDeclinaison = "+19°47'"
        End With

        With EqTp(206)
            .EqDate = "25 Juillet"
            .EqDeclinaison = "+19°34'"
        End With

        With EqTp(207)
            .EqDate = "26 Juillet"
            .EqDeclinaison = "+19°21'"
        End With

        With EqTp(208)
            .EqDate = "27 Juillet"
            .EqDeclinaison = "+19°07'"
        End With

        With EqTp(209)
            .EqDate = "28 Juillet"
            .EqDeclinaison = "+18°53'"
        End With

        With EqTp(210)
            .EqDate = "29 Juillet"
            .EqDeclinaison = "+18°39'"
        End With

        With EqTp(211)
            .EqDate = "30 Juillet"
            .EqDeclinaison = "+18°25'"
        End With

        With EqTp(212)
            .EqDate = "31 Juillet"
            .EqDeclinaison = "+18°10'"
        End With

        ' 1 August is index 213. The daily fall grows through August from about 15 arcminutes to
        ' 22.
        With EqTp(213)
            .EqDate = "01 Août"
            .EqDeclinaison = "+17°55'"
        End With

        With EqTp(214)
            .EqDate = "02 Août"
            .EqDeclinaison = "+17°39'"
        End With

        With EqTp(215)
            .EqDate = "03 Août"
            .EqDeclinaison = "+17°24'"
        End With

        With EqTp(216)
            .EqDate = "04 Août"
            .EqDeclinaison = "+17°08'"
        End With

        With EqTp(217)
            .EqDate = "05 Août"
            .EqDeclinaison = "+16°52'"
        End With

        With EqTp(218)
            .EqDate = "06 Août"
            .EqDeclinaison = "+16°35'"
        End With

        With EqTp(219)
            .EqDate = "07 Août"
            .EqDeclinaison = "+16°18'"
        End With

        With EqTp(220)
            .EqDate = "08 Août"
            .EqDeclinaison = "+16°01'"
        End With

        With EqTp(221)
            .EqDate = "09 Août"
            .EqDeclinaison = "+15°44'"
        End With

        With EqTp(222)
            .EqDate = "10 Août"
            .EqDeclinaison = "+15°27'"
        End With

        With EqTp(223)
            .EqDate = "11 Août"
            .EqDeclinaison = "+15°09'"
        End With

        With EqTp(224)
            .EqDate = "12 Août"
            .EqDeclinaison = "+14°51'"
        End With

        With EqTp(225)
            .EqDate = "13 Août"
            .EqDeclinaison = "+14°33'"
        End With

        With EqTp(226)
            .EqDate = "14 Août"
            .EqDeclinaison = "+14°14'"
        End With

        With EqTp(227)
            .EqDate = "15 Août"
            .EqDeclinaison = "+13°55'"
        End With

        With EqTp(228)
            .EqDate = "16 Août"
            .EqDeclinaison = "+13°37'"
        End With

        With EqTp(229)
            .EqDate = "17 Août"
            .EqDeclinaison = "+13°17'"
        End With

        With EqTp(230)
            .EqDate = "18 Août"
            .EqDeclinaison = "+12°58'"
        End With

        With EqTp(231)
            .EqDate = "19 Août"
            .EqDeclinaison = "+12°39'"
        End With

        With EqTp(232)
            .EqDate = "20 Août"
            .EqDeclinaison = "+12°19'"
        End With

        ' Holds "+11°59'", the same text as 21 April at index 111, so mapping that declination
        ' text back to a date is ambiguous. A scan upward from index 1 returns 21 April.
        With EqTp(233)
            .EqDate = "21 Août"
            .EqDeclinaison = "+11°59'"
        End With

        With EqTp(234)
            .EqDate = "22 Août"
            .EqDeclinaison = "+11°39'"
        End With

        With EqTp(235)
            .EqDate = "23 Août"
            .EqDeclinaison = "+11°18'"
        End With

        With EqTp(236)
            .EqDate = "24 Août"
            .EqDeclinaison = "+10°58'"
        End With

        With EqTp(237)
            .EqDate = "25 Août"
            .EqDeclinaison = "+10°37'"
        End With

        With EqTp(238)
            .EqDate = "26 Août"
            .EqDeclinaison = "+10°16'"
        End With

        With EqTp(239)
            .EqDate = "27 Août"
            .EqDeclinaison = "+9°55'"
        End With

        With EqTp(240)
            .EqDate = "28 Août"
            .EqDeclinaison = "+9°34'"
        End With

        With EqTp(241)
            .EqDate = "29 Août"
            .EqDeclinaison = "+9°13'"
        End With

        With EqTp(242)
            .EqDate = "30 Août"
            .EqDeclinaison = "+8°51'"
        End With

        With EqTp(243)
            .EqDate = "31 Août"
            .EqDeclinaison = "+8°30'"
        End With

        ' 1 September is index 244. Through September the fall is steepest, 22 to 24 arcminutes a
        ' day.
        With EqTp(244)
            .EqDate = "01 Septembre"
            .EqDeclinaison = "+8°08'"
        End With

        With EqTp(245)
            .EqDate = "02 Septembre"
            .EqDeclinaison = "+7°46'"
        End With

        With EqTp(246)
            .EqDate = "03 Septembre"
            .EqDeclinaison = "+7°24'"
        End With

        With EqTp(247)
            .EqDate = "04 Septembre"
            .EqDeclinaison = "+7°02'"
        End With

        With EqTp(248)
            .EqDate = "05 Septembre"
            .EqDeclinaison = "+6°40'"
        End With

        With EqTp(249)
            .EqDate = "06 Septembre"
            .EqDeclinaison = "+6°18'"
        End With

        With EqTp(250)
            .EqDate = "07 Septembre"
            .EqDeclinaison = "+5°55'"
        End With

        With EqTp(251)
            .EqDate = "08 Septembre"
            .EqDeclinaison = "+5°33'"
        End With

        With EqTp(252)
            .EqDate = "09 Septembre"
            .EqDeclinaison = "+5°10'"
        End With

        With EqTp(253)
            .EqDate = "10 Septembre"
            .EqDeclinaison = "+4°47'"
        End With

        With EqTp(254)
            .EqDate = "11 Septembre"
            .EqDeclinaison = "+4°25'"
        End With

        With EqTp(255)
            .EqDate = "12 Septembre"
            .EqDeclinaison = "+4°02'"
        End With

        With EqTp(256)
            .EqDate = "13 Septembre"
            .EqDeclinaison = "+3°39'"
        End With

        With EqTp(257)
            .EqDate = "14 Septembre"
            .EqDeclinaison = "+3°16'"
        End With

        With EqTp(258)
            .EqDate = "15 Septembre"
            .EqDeclinaison = "+2°53'"
        End With

        With EqTp(259)
            .EqDate = "16 Septembre"
            .EqDeclinaison = "+2°30'"
        End With

        With EqTp(260)
            .EqDate = "17 Septembre"
            .EqDeclinaison = "+2°06'"
        End With

        With EqTp(261)
            .EqDate = "18 Septembre"
            .EqDeclinaison = "+1°43'"
        End With

        With EqTp(262)
            .EqDate = "19 Septembre"
            .EqDeclinaison = "+1°20'"
        End With

        With EqTp(263)
            .EqDate = "20 Septembre"
            .EqDeclinaison = "+0°57'"
        End With

        ' 21 September is index 264 (+0°33'), while 21 March at index 80 is +0°23', so the two
        ' dates do not carry the same value in this table.
        With EqTp(264)
            .EqDate = "21 Septembre"
            .EqDeclinaison = "+0°33'"
        End With

        With EqTp(265)
            .EqDate = "22 Septembre"
            .EqDeclinaison = "+0°10'"
        End With

        With EqTp(266)
            .EqDate = "23 Septembre"
            ' The sign changes back from plus to minus between 22 and 23 September (index 265 to
            ' 266).
            .EqDeclinaison = "-0°13'"
        End With

        With EqTp(267)
            .EqDate = "24 Septembre"
            .EqDeclinaison = "-0°37'"
        End With

        ' Zero minutes are still written as two digits, so -1°00' keeps the shape of its
        ' neighbours and parses to exactly -1 degree, -0.0174533 rad.
        With EqTp(268)
            .EqDate = "25 Septembre"
            .EqDeclinaison = "-1°00'"
        End With

        With EqTp(269)
            .EqDate = "26 Septembre"
            .EqDeclinaison = "-1°24'"
        End With

        With EqTp(270)
            .EqDate = "27 Septembre"
            .EqDeclinaison = "-1°47'"
        End With

        With EqTp(271)
            .EqDate = "28 Septembre"
            .EqDeclinaison = "-2°10'"
        End With

        With EqTp(272)
            .EqDate = "29 Septembre"
            .EqDeclinaison = "-2°34'"
        End With

        With EqTp(273)
            .EqDate = "30 Septembre"
            .EqDeclinaison = "-2°57'"
        End With

        ' 1 October is index 274. Through October the fall slows from about 24 arcminutes a day to
        ' 19 or 20, reaching -14°14' on 31 October (index 304).
        With EqTp(274)
            .EqDate = "01 Octobre"
            .EqDeclinaison = "-3°20'"
        End With

        With EqTp(275)
            .EqDate = "02 Octobre"
            .EqDeclinaison = "-3°43'"
        End With

        With EqTp(276)
            .EqDate = "03 Octobre"
            .EqDeclinaison = "-4°07'"
        End With

        With EqTp(277)
            .EqDate = "04 Octobre"
            .EqDeclinaison = "-4°30'"
        End With

        With EqTp(278)
            .EqDate = "05 Octobre"
            .EqDeclinaison = "-4°53'"
        End With

        With EqTp(279)
            .EqDate = "06 Octobre"
            .EqDeclinaison = "-5°16'"
        End With

        With EqTp(280)
            .EqDate = "07 Octobre"
            .EqDeclinaison = "-5°39'"
        End With

        With EqTp(281)
            .EqDate = "08 Octobre"
            .EqDeclinaison = "-6°02'"
        End With

        With EqTp(282)
            .EqDate = "09 Octobre"
            .EqDeclinaison = "-6°24'"
        End With

        With EqTp(283)
            .EqDate = "10 Octobre"
            .EqDeclinaison = "-6°47'"
        End With

        With EqTp(284)
            .EqDate = "11 Octobre"
            .EqDeclinaison = "-7°10'"
        End With

        With EqTp(285)
            .EqDate = "12 Octobre"
            .EqDeclinaison = "-7°32'"
        End With

        With EqTp(286)
            .EqDate = "13 Octobre"
            .EqDeclinaison = "-7°55'"
        End With

        With EqTp(287)
            .EqDate = "14 Octobre"
            .EqDeclinaison = "-8°17'"
        End With

        With EqTp(288)
            .EqDate = "15 Octobre"
            .EqDeclinaison = "-8°39'"
        End With

        With EqTp(289)
            .EqDate = "16 Octobre"
            .EqDeclinaison = "-9°01'"
        End With

        With EqTp(290)
            .EqDate = "17 Octobre"
            .EqDeclinaison = "-9°23'"
        End With

        With EqTp(291)
            .EqDate = "18 Octobre"
            .EqDeclinaison = "-9°45'"
        End With

        ' -10°07' is the first seven-character negative value after September. As a number it is
        ' -(10 + 7/60) = -10.1167 degrees, about -0.17657 rad.
        With EqTp(292)
            .EqDate = "19 Octobre"
            .EqDeclinaison = "-10°07'"
        End With

        With EqTp(293)
            .EqDate = "20 Octobre"
            .EqDeclinaison = "-10°28'"
        End With

        ' 21 October is index 294. Its -10°50' and the -10°31' of 21 February at index 52 differ
        ' by 19 arcminutes, so using one declination for both dates is accurate only to about a
        ' third of a degree.
        With EqTp(294)
            .EqDate = "21 Octobre"
            .EqDeclinaison = "-10°50'"
        End With

        With EqTp(295)
            .EqDate = "22 Octobre"
            .EqDeclinaison = "-11°11'"
        End With

        With EqTp(296)
            .EqDate = "23 Octobre"
            .EqDeclinaison = "-11°32'"
        End With

        With EqTp(297)
            .EqDate = "24 Octobre"
            .EqDeclinaison = "-11°53'"
        End With

        With EqTp(298)
            .EqDate = "25 Octobre"
            .EqDeclinaison = "-12°14'"
        End With

        With EqTp(299)
            .EqDate = "26 Octobre"
            .EqDeclinaison = "-12°34'"
        End With

        With EqTp(300)
            .EqDate = "27 Octobre"
            .EqDeclinaison = "-12°54'"
        End With

        With EqTp(301)
            .EqDate = "28 Octobre"
            .EqDeclinaison = "-13°15'"
        End With

        With EqTp(302)
            .EqDate = "29 Octobre"
            .EqDeclinaison = "-13°34'"
        End With

        With EqTp(303)
            .EqDate = "30 Octobre"
            .EqDeclinaison = "-13°54'"
        End With

        With EqTp(304)
            .EqDate = "31 Octobre"
            .EqDeclinaison = "-14°14'"
        End With

        ' 1 November is index 305. The daily steps shrink through November from 19 arcminutes to
        ' 9.
        With EqTp(305)
            .EqDate = "01 Novembre"
            .EqDeclinaison = "-14°33'"
        End With

        With EqTp(306)
            .EqDate = "02 Novembre"
            .EqDeclinaison = "-14°52'"
        End With

        With EqTp(307)
            .EqDate = "03 Novembre"
            .EqDeclinaison = "-15°11'"
        End With

        With EqTp(308)
            .EqDate = "04 Novembre"
            .EqDeclinaison = "-15°29'"
        End With

        With EqTp(309)
            .EqDate = "05 Novembre"
            .EqDeclinaison = "-15°47'"
        End With

        With EqTp(310)
            .EqDate = "06 Novembre"
            .EqDeclinaison = "-16°05'"
        End With

        With EqTp(311)
            .EqDate = "07 Novembre"
            .EqDeclinaison = "-16°23'"
        End With

        With EqTp(312)
            .EqDate = "08 Novembre"
            .EqDeclinaison = "-16°41'"
        End With

        With EqTp(313)
            .EqDate = "09 Novembre"
            .EqDeclinaison = "-16°58'"
        End With

        With EqTp(314)
            .EqDate = "10 Novembre"
            .EqDeclinaison = "-17°15'"
        End With

        With EqTp(315)
            .EqDate = "11 Novembre"
            .EqDeclinaison = "-17°31'"
        End With

        With EqTp(316)
            .EqDate = "12 Novembre"
            .EqDeclinaison = "-17°48'"
        End With

        With EqTp(317)
            .EqDate = "13 Novembre"
            .EqDeclinaison = "-18°04'"
        End With

        With EqTp(318)
            .EqDate = "14 Novembre"
            .EqDeclinaison = "-18°19'"
        End With

        With EqTp(319)
            .EqDate = "15 Novembre"
            .EqDeclinaison = "-18°35'"
        End With

        With EqTp(320)
            .EqDate = "16 Novembre"
            .EqDeclinaison = "-18°50'"
        End With

        With EqTp(321)
            .EqDate = "17 Novembre"
            .EqDeclinaison = "-19°04'"
        End With

        With EqTp(322)
            .EqDate = "18 Novembre"
            .EqDeclinaison = "-19°19'"
        End With

        With EqTp(323)
            .EqDate = "19 Novembre"
            .EqDeclinaison = "-19°33'"
        End With

        With EqTp(324)
            .EqDate = "20 Novembre"
            .EqDeclinaison = "-19°46'"
        End With

        ' 21 November is index 325. Its -20°00' parses to exactly -20 degrees, 7 arcminutes beyond
        ' the -19°53' of 21 January at index 21.
        With EqTp(325)
            .EqDate = "21 Novembre"
            .EqDeclinaison = "-20°00'"
        End With

        With EqTp(326)
            .EqDate = "22 Novembre"
            .EqDeclinaison = "-20°12'"
        End With

        With EqTp(327)
            .EqDate = "23 Novembre"
            .EqDeclinaison = "-20°25'"
        End With

        With EqTp(328)
            .EqDate = "24 Novembre"
            .EqDeclinaison = "-20°37'"
        End With

        With EqTp(329)
            .EqDate = "25 Novembre"
            .EqDeclinaison = "-20°49'"
        End With

        With EqTp(330)
            .EqDate = "26 Novembre"
            .EqDeclinaison = "-21°00'"
        End With

        With EqTp(331)
            .EqDate = "27 Novembre"
            .EqDeclinaison = "-21°11'"
        End With

        With EqTp(332)
            .EqDate = "28 Novembre"
            .EqDeclinaison = "-21°22'"
        End With

        With EqTp(333)
            .EqDate = "29 Novembre"
            .EqDeclinaison = "-21°32'"
        End With

        With EqTp(334)
            .EqDate = "30 Novembre"
            .EqDeclinaison = "-21°42'"
        End With

        ' 1 December is index 335. The steps drop from 9 arcminutes a day to 0 on the solstice
        ' rows, then grow again to 4 by 31 December.
        With EqTp(335)
            .EqDate = "01 Décembre"
            .EqDeclinaison = "-21°51'"
        End With

        With EqTp(336)
            .EqDate = "02 Décembre"
            .EqDeclinaison = "-22°00'"
        End With

        With EqTp(337)
            .EqDate = "03 Décembre"
            .EqDeclinaison = "-22°09'"
        End With

        With EqTp(338)
            .EqDate = "04 Décembre"
            .EqDeclinaison = "-22°17'"
        End With

        With EqTp(339)
            .EqDate = "05 Décembre"
            .EqDeclinaison = "-22°25'"
        End With

        With EqTp(340)
            .EqDate = "06 Décembre"
            .EqDeclinaison = "-22°32'"
        End With

        With EqTp(341)
            .EqDate = "07 Décembre"
            .EqDeclinaison = "-22°39'"
        End With

        With EqTp(342)
            .EqDate = "08 Décembre"
            .EqDeclinaison = "-22°45'"
        End With

        With EqTp(343)
            .EqDate = "09 Décembre"
            .EqDeclinaison = "-22°51'"
        End With

        With EqTp(344)
            .EqDate = "10 Décembre"
            .EqDeclinaison = "-22°56'"
        End With

        With EqTp(345)
            .EqDate = "11 Décembre"
            .EqDeclinaison = "-23°01'"
        End With

        With EqTp(346)
            .EqDate = "12 Décembre"
            .EqDeclinaison = "-23°06'"
        End With

        With EqTp(347)
            .EqDate = "13 Décembre"
            .EqDeclinaison = "-23°10'"
        End With

        With EqTp(348)
            .EqDate = "14 Décembre"
            .EqDeclinaison = "-23°14'"
        End With

        With EqTp(349)
            .EqDate = "15 Décembre"
            .EqDeclinaison = "-23°17'"
        End With

        With EqTp(350)
            .EqDate = "16 Décembre"
            .EqDeclinaison = "-23°20'"
        End With

        With EqTp(351)
            .EqDate = "17 Décembre"
            .EqDeclinaison = "-23°22'"
        End With

        With EqTp(352)
            .EqDate = "18 Décembre"
            .EqDeclinaison = "-23°24'"
        End With

        With EqTp(353)
            .EqDate = "19 Décembre"
            .EqDeclinaison = "-23°25'"
        End With

        With EqTp(354)
            .EqDate = "20 Décembre"
            .EqDeclinaison = "-23°26'"
        End With

        With EqTp(355)
            .EqDate = "21 Décembre"
            .EqDeclinaison = "-23°26'"
        End With

        ' 22 December is index 356, the last of the three -23°26' rows. EqTpHL begins and ends
        ' with this same date text, so a text lookup from EqTpHL lands here.
        With EqTp(356)
            .EqDate = "22 Décembre"
            .EqDeclinaison = "-23°26'"
        End With

        With EqTp(357)
            .EqDate = "23 Décembre"
            .EqDeclinaison = "-23°25'"
        End With

        With EqTp(358)
            .EqDate = "24 Décembre"
            .EqDeclinaison = "-23°24'"
        End With

        With EqTp(359)
            .EqDate = "25 Décembre"
            .EqDeclinaison = "-23°23'"
        End With

        With EqTp(360)
            .EqDate = "26 Décembre"
            .EqDeclinaison = "-23°21'"
        End With

        With EqTp(361)
            .EqDate = "27 Décembre"
            .EqDeclinaison = "-23°18'"
        End With

        With EqTp(362)
            .EqDate = "28 Décembre"
            .EqDeclinaison = "-23°16'"
        End With

        With EqTp(363)
            .EqDate = "29 Décembre"
            .EqDeclinaison = "-23°12'"
        End With

        With EqTp(364)
            .EqDate = "30 Décembre"
            .EqDeclinaison = "-23°08'"
        End With

        ' 31 December is index 365, the last day of a common year. Index 366 after it means a
        ' lookup of day + 1 from here stays inside the array, since upEqTp is 366.
        With EqTp(365)
            .EqDate = "31 Décembre"
            .EqDeclinaison = "-23°04'"
        End With

        With EqTp(366)
            .EqDate = "01 Janvier"
            ' Index 366 repeats 1 January, copying both the date text and the declination of index
            ' 1, so the table has a row for the day after 31 December. This line depends on
            ' EqTp(1) being filled earlier in this routine and must stay after it.
            .EqDeclinaison = EqTp(1).EqDeclinaison
        End With
    End Sub
    ''' <summary>
    ''' Fills EqTpHL with 96 reference dates; only EqDate is set. The dates rise strictly through
    ''' the year from 22 December at index 1 and return to 22 December at index 96. Gaps between
    ''' entries range from 1 to 12 days. Each date uses the same "DD Month" spelling as EqTp.EqDate,
    ''' so its declination can be found there by matching the text. ReDim drops anything stored in
    ''' EqTpHL before the call.
    ''' </summary>
    Public Sub TableauHeuresLégales()
        ' Set before the ReDim, which takes it as the top index, so EqTpHL gets 97 slots and index
        ' 0 stays at its defaults.
        upEqTpHL = 96 '1 à 96, Hors l'heuresLégale est calculée"hors tableau"!!
        ' As in TableauEquationDuTemps, the array is replaced, not resized. Every field other than
        ' EqDate stays Nothing, EqDeclinaison included, so a declination for these rows has to
        ' come from EqTp.
        ReDim EqTpHL(upEqTpHL) 'Ajusté pour l'année 2019. 365=366. (16)
        With EqTpHL(1)
            ' Index 1 and index 96 hold the same date, so a loop over 1 to 96 meets 22 December
            ' twice.
            .EqDate = "22 Décembre"
        End With

        ' 22 and 23 December match EqTp indexes 356 and 357. Each EqTpHL date text exists in EqTp;
        ' only "01 Janvier" appears there twice, at indexes 1 and 366, with the same declination.
        With EqTpHL(2)
            .EqDate = "23 Décembre"
        End With

        With EqTpHL(3)
            .EqDate = "25 Décembre"
        End With

        With EqTpHL(4)
            .EqDate = "27 Décembre"
        End With

        With EqTpHL(5)
            .EqDate = "29 Décembre"
        End With

        With EqTpHL(6)
            .EqDate = "31 Décembre"
        End With

        With EqTpHL(7)
            ' The year turns over here: 31 December at index 6 is followed by 1 January. A
            ' comparison that assumes day numbers only increase along the list must allow for this
            ' single wrap.
            .EqDate = "01 Janvier"
        End With

        ' January is one of two months with 11 dates here, September being the other. Its dates
        ' are 1 to 4 days apart and match EqTp rows 1, 2, 4, 6, 9, 11, 14, 17, 20, 24 and 28.
        With EqTpHL(8)
            .EqDate = "02 Janvier"
        End With

        With EqTpHL(9)
            .EqDate = "04 Janvier"
        End With

        With EqTpHL(10)
            .EqDate = "06 Janvier"
        End With

        With EqTpHL(11)
            .EqDate = "09 Janvier"
        End With

        With EqTpHL(12)
            .EqDate = "11 Janvier"
        End With

        With EqTpHL(13)
            .EqDate = "14 Janvier"
        End With

        With EqTpHL(14)
            .EqDate = "17 Janvier"
        End With

        With EqTpHL(15)
            .EqDate = "20 Janvier"
        End With

        With EqTpHL(16)
            .EqDate = "24 Janvier"
        End With

        With EqTpHL(17)
            .EqDate = "28 Janvier"
        End With

        With EqTpHL(18)
            .EqDate = "01 Février"
        End With

        With EqTpHL(19)
            .EqDate = "05 Février"
        End With

        With EqTpHL(20)
            .EqDate = "11 Février"
        End With

        With EqTpHL(21)
            .EqDate = "18 Février"
        End With

        With EqTpHL(22)
            .EqDate = "26 Février"
        End With

        ' The step from 26 February to 1 March is three days because the table's February has 28
        ' days. "01 Mars" here matches EqTp index 60.
        With EqTpHL(23)
            .EqDate = "01 Mars"
        End With

        With EqTpHL(24)
            .EqDate = "03 Mars"
        End With

        With EqTpHL(25)
            .EqDate = "07 Mars"
        End With

        With EqTpHL(26)
            .EqDate = "11 Mars"
        End With

        With EqTpHL(27)
            .EqDate = "15 Mars"
        End With

        With EqTpHL(28)
            .EqDate = "18 Mars"
        End With

        ' 20 March is the first date with a positive declination in EqTp (index 79, +0°01'). 18
        ' March before it matches index 77, -0°48'.
        With EqTpHL(29)
            .EqDate = "20 Mars"
        End With

        With EqTpHL(30)
            .EqDate = "25 Mars"
        End With

        With EqTpHL(31)
            .EqDate = "28 Mars"
        End With

        With EqTpHL(32)
            .EqDate = "01 Avril"
        End With

        With EqTpHL(33)
            .EqDate = "04 Avril"
        End With

        With EqTpHL(34)
            .EqDate = "08 Avril"
        End With

        With EqTpHL(35)
            .EqDate = "11 Avril"
        End With

        With EqTpHL(36)
            .EqDate = "15 Avril"
        End With

        With EqTpHL(37)
            .EqDate = "20 Avril"
        End With

        With EqTpHL(38)
            .EqDate = "25 Avril"
        End With

        With EqTpHL(39)
            ' The value is on the next line. The statement continues after the = sign, so this is
            ' one assignment.
            .EqDate =
      "01 Mai"
        End With

        With EqTpHL(40)
            .EqDate =
      "02 Mai"
        End With

        ' 14 May is 12 days after 2 May and 12 days before 26 May, the widest gaps in the list.
        ' Across them EqTp moves from +15°29' to +18°43' and on to +21°11'.
        With EqTpHL(41)
            .EqDate =
      "14 Mai"
        End With

        With EqTpHL(42)
            .EqDate = "26 Mai"
        End With

        With EqTpHL(43)
            .EqDate = "01 Juin"
        End With

        With EqTpHL(44)
            .EqDate = "02 Juin"
        End With

        With EqTpHL(45)
            .EqDate = "08 Juin"
        End With

        With EqTpHL(46)
            .EqDate = "13 Juin"
        End With

        With EqTpHL(47)
            .EqDate = "18 Juin"
        End With

        ' 21 June matches EqTp index 172, one of the four +23°26' rows. The neighbouring entries,
        ' 18 and 27 June, are +23°25' and +23°18' there.
        With EqTpHL(48)
            .EqDate = "21 Juin"
        End With

        With EqTpHL(49)
            .EqDate = "27 Juin"
        End With

        With EqTpHL(50)
            .EqDate = "01 Juillet"
        End With

        With EqTpHL(51)
            .EqDate = "02 Juillet"
        End With

        With EqTpHL(52)
            .EqDate = "08 Juillet"
        End With

        With EqTpHL(53)
            .EqDate = "16 Juillet"
        End With

        With EqTpHL(54)
            .EqDate = "26 Juillet"
        End With

        With EqTpHL(55)
            .EqDate = "01 Août"
        End With

        With EqTpHL(56)
            .EqDate = "05 Août"
        End With

        With EqTpHL(57)
            .EqDate = "12 Août"
        End With

        With EqTpHL(58)
            .EqDate = "17 Août"
        End With

        With EqTpHL(59)
            .EqDate = "22 Août"
        End With

        With EqTpHL(60)
            .EqDate = "25 Août"
        End With

        With EqTpHL(61)
            .EqDate = "29 Août"
        End With

        With EqTpHL(62)
            .EqDate = "01 Septembre"
        End With

        With EqTpHL(63)
            .EqDate = "04 Septembre"
        End With

        With EqTpHL(64)
            .EqDate = "07 Septembre"
        End With

        With EqTpHL(65)
            .EqDate = "10 Septembre"
        End With

        With EqTpHL(66)
            .EqDate = "13 Septembre"
        End With

        With EqTpHL(67)
            .EqDate = "16 Septembre"
        End With

        With EqTpHL(68)
            .EqDate = "18 Septembre"
        End With

        With EqTpHL(69)
            .EqDate = "21 Septembre"
        End With

        ' 23 September matches EqTp index 266 (-0°13'), the first negative value after the summer;
        ' 21 September before it is +0°33'.
        With EqTpHL(70)
            .EqDate = "23 Septembre"
        End With

        With EqTpHL(71)
            .EqDate = "27 Septembre"
        End With


        With EqTpHL(72)
            .EqDate = "30 Septembre"
        End With

        With EqTpHL(73)
            .EqDate = "01 Octobre"
        End With

        With EqTpHL(74)
            .EqDate = "03 Octobre"
        End With

        With EqTpHL(75)
            .EqDate = "07 Octobre"
        End With

        With EqTpHL(76)
            .EqDate = "10 Octobre"
        End With

        With EqTpHL(77)
            .EqDate = "14 Octobre"
        End With

        With EqTpHL(78)
            .EqDate = "19 Octobre"
        End With


        With EqTpHL(79)
            .EqDate = "26 Octobre"
        End With

        ' 1 November is EqTpHL index 80. From here to the end of the list the dates are 2 to 8
        ' days apart.
        With EqTpHL(80)
            .EqDate = "01 Novembre"
        End With

        With EqTpHL(81)
            .EqDate = "03 Novembre"
        End With


        With EqTpHL(82)
            .EqDate = "11 Novembre"
        End With

        With EqTpHL(83)
            .EqDate = "17 Novembre"
        End With

        With EqTpHL(84)
            .EqDate = "21 Novembre"
        End With


        With EqTpHL(85)
            .EqDate = "25 Novembre"
        End With

        With EqTpHL(86)
            .EqDate = "28 Novembre"
        End With

        ' December appears in two places: indexes 1 to 6 hold 22 to 31 December and indexes 87 to
        ' 96 hold 1 to 22 December, so filtering by month name alone returns rows from both ends
        ' of the array.
        With EqTpHL(87)
            .EqDate = "01 Décembre"
        End With

        With EqTpHL(88)
            .EqDate = "04 Décembre"
        End With

        With EqTpHL(89)
            .EqDate = "06 Décembre"
        End With

        With EqTpHL(90)
            .EqDate = "08 Décembre"
        End With

        With EqTpHL(91)
            .EqDate = "10 Décembre"
        End With

        With EqTpHL(92)
            .EqDate = "13 Décembre"
        End With

        With EqTpHL(93)
            .EqDate = "15 Décembre"
        End With

        With EqTpHL(94)
            .EqDate = "17 Décembre"
        End With

        With EqTpHL(95)
            .EqDate = "19 Décembre"
        End With

        ' The last step, from 19 December at index 95, is 3 days. A loop that stops at 95 instead
        ' of upEqTpHL visits each date once.
        With EqTpHL(96)
            .EqDate = "22 Décembre"
        End With

    End Sub

    ''' <summary>
    ''' Converts an angle in degrees into the text "Hh MMm SSs" in HeFoTe, at 15 degrees per hour.
    ''' So 1 degree is 4 minutes of time and 1 arcminute is 4 seconds. Example: 37.6 gives hours
    ''' Int(2.507) = 2 and a remainder of 7.6 degrees. The minutes are Int(30.4) = 30 and the
    ''' seconds (456 - 450) × 4 = 24, so the result is "  2h 30m 24s". Tx1 to Tx4 are shared module
    ''' strings and keep this call's parts afterwards. HeFo1, HeFo2 and HeFo3 are not touched.
    ''' </summary>
    Public Sub FormaterTemporaire(HeT As Double)
        ' Int rounds toward minus infinity, so a negative angle gets a negative hour with positive
        ' minutes and seconds added to it. For example, -37.6 gives hour -3 and a remainder of 7.4
        ' degrees. That prints as "  -3h 29m 36s", which still means -2h 30m 24s.
        Tx1 = Int(HeT / 15)
        ' The remainder after whole hours lies between 0 and 15 degrees, so times 4 it gives
        ' minutes 0 to 59, kept two digits wide by Format. Tx1 holds integer text, so reading it
        ' back with Val returns the same whole number.
        Tx2 = Format(Int((HeT - Val(Tx1) * 15) * 4), "00")
        ' Seconds are the remainder in arcminutes (× 60), less the minutes already counted at 15
        ' arcminutes per minute of time, times 4. The 1e-8 matters because of binary rounding. A
        ' result that should be whole, such as 36, can come out as 35.9999999999996, and Int would
        ' then drop a full second. The addition is far below a second, so it only changes results
        ' already within 1e-8 of the next whole number.
        Tx3 = (((HeT - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
        ' Tx3 is a String, so the seconds are written as text in the current culture and Int reads
        ' them back the same way. Int truncates: 37.601 degrees gives 24.24 seconds, printed as
        ' 24.
        Tx4 = Format(Int(Tx3), "00")
        ' Int reaches 60 only when the seconds were a hair under 60 and the added 1e-8 tipped them
        ' over. The seconds are then written as 00 and the minutes are recomputed with one added.
        If Tx4 = "60" Then
            Tx4 = "00"
            ' Example for minute 59: 44.99999999999 degrees gives hour 2, minute
            ' Int(59.99999999996) = 59 and seconds 59.9999999976 + 1e-8, which Int makes 60. The
            ' minute then becomes "00" and the hour 3, so the result is "  3h 00m 00s".
            If Tx2 = "59" Then
                Tx2 = "00"
                Tx1 = Int(HeT / 15) + 1
            End If

            If Tx2 = "59" Then GoTo sorTemp
            ' The minute is recomputed from the current Tx1 and raised by one. Example:
            ' 37.49999999999 degrees gives minute 29 with seconds carried to 60, and this line
            ' makes the minute Int(29.99999999996) + 1 = 30, giving "  2h 30m 00s". After an hour
            ' carry, HeT less the new hour is a hair below zero, so Int gives -1, +1 gives 0 and
            ' the minute stays "00".
            Tx2 = Format(Int((HeT - Val(Tx1) * 15) * 4) + 1, "00")
        End If
        'minutes
sorTemp:
        If Tx2 = "0" Then Tx2 = "00"
        ' Val(Tx1) < 10 also holds for negative hours, so those are padded too. Hours of 10 and
        ' above get no padding.
        If Val(Tx1) < 10 Then
            Tx1 = "  " & Tx1
        End If
        ' 360 degrees prints as "24h 00m 00s"; the hour is not wrapped to 0. 181.25 degrees prints
        ' as "12h 05m 00s".
        HeFoTe = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
    End Sub

    ''' <summary>
    ''' Same steps and rounding as FormaterTemporaire, but the result goes to HeFo3. Keep the three
    ''' copies of this conversion in step, or the same angle will print differently depending on
    ''' which routine formatted it.
    ''' </summary>
    Public Sub FormaterHMS(Hrad As Double)
        ' Hrad is divided by 15 per hour exactly like HeT, so it is taken as degrees. Example: 7.5
        ' gives hour 0, minute 30 and seconds 0, printed "  0h 30m 00s".
        Tx1 = Int(Hrad / 15)
        Tx2 = Format(Int((Hrad - Val(Tx1) * 15) * 4), "00")
        Tx3 = (((Hrad - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
        Tx4 = Format(Int(Tx3), "00")
        If Tx4 = "60" Then
            Tx4 = "00"
            If Tx2 = "59" Then
                Tx2 = "00"
                Tx1 = Int(Hrad / 15) + 1
            End If

            If Tx2 = "59" Then GoTo sorHms
            Tx2 = Format(Int((Hrad - Val(Tx1) * 15) * 4) + 1, "00")
        End If
        'minutes
sorHms:
        If Tx2 = "0" Then Tx2 = "00"
        If Val(Tx1) < 10 Then
            Tx1 = "  " & Tx1
        End If
        ' HeFo3 is overwritten on every call, and FormaterTemporaire and FormaterHeure leave it
        ' alone, so a caller has to read it before calling FormaterHMS again.
        HeFo3 = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
    End Sub

    ''' <summary>
    ''' Formats two angles in one call: Hr1 into HeFo1, then Hr2 into HeFo2, with the same steps and
    ''' rounding as FormaterTemporaire. Because Tx1 to Tx4 are shared, after the call they hold only
    ''' the parts of Hr2.
    ''' </summary>
    Public Sub FormaterHeure(Hr1 As Double, Hr2 As Double)
        'Heure1
        Tx1 = Int(Hr1 / 15)
        ' Hr1 is formatted completely, ending in HeFo1, before Hr2 is touched. Each angle gets its
        ' own carry handling, even though both pass through the same Tx1 to Tx4.
        Tx2 = Format(Int((Hr1 - Val(Tx1) * 15) * 4), "00")
        Tx3 = (((Hr1 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
        Tx4 = Format(Int(Tx3), "00")
        If Tx4 = "60" Then
            Tx4 = "00"
            If Tx2 = "59" Then
                Tx2 = "00"
                Tx1 = Int(Hr1 / 15) + 1
            End If

            If Tx2 = "59" Then GoTo sortTx12
            Tx2 = Format(Int((Hr1 - Val(Tx1) * 15) * 4) + 1, "00")
        End If
sortTx12:
        If Tx2 = "0" Then Tx2 = "00"
        If Val(Tx1) < 10 Then
            Tx1 = "  " & Tx1
        End If
        ' HeFo1 is final at this point, so the second half can reuse Tx1 to Tx4 freely. Example:
        ' FormaterHeure(90, 270) leaves HeFo1 = "  6h 00m 00s" and HeFo2 = "18h 00m 00s".
        HeFo1 = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
        'Heure2
        Tx1 = Int(Hr2 / 15)
        Tx2 = Format(Int((Hr2 - Val(Tx1) * 15) * 4), "00")
        Tx3 = (((Hr2 - Val(Tx1) * 15) * 60) - Val(Tx2) * 15) * 4 + 0.00000001
        Tx4 = Format(Int(Tx3), "00")
        If Tx4 = "60" Then
            Tx4 = "00"
            If Tx2 = "59" Then
                Tx2 = "00"
                Tx1 = Int(Hr2 / 15) + 1
            End If

            If Tx2 = "59" Then GoTo sortTx2
            Tx2 = Format(Int((Hr2 - Val(Tx1) * 15) * 4) + 1, "00")
        End If
sortTx2:
        If Tx2 = "0" Then Tx2 = "00"
        ' Single-line form of the same padding used for Hr1. Hours of 10 and above, such as 18
        ' from 270 degrees, stay unpadded, so "  6h 00m 00s" has 12 characters and "18h 00m 00s"
        ' has 11; column layouts built on HeFo1 and HeFo2 must allow for that.
        If Val(Tx1) < 10 Then Tx1 = "  " & Tx1
        HeFo2 = Tx1 & "h " & Tx2 & "m " & Tx4 & "s"
    End Sub

End Module
