Partial Public Class frmParamCadran
    Inherits Form

    ''' <summary>
    ''' Computes the obliquity, the month declinations and the equation of time table (CoEqTp)
    ''' for the year of dtpDate, then starts with no grid made and empty shared tables.
    ''' </summary>
    Private Sub frmParamCadran_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToScreen()
        Meeus()
        PierreBretagnon()

        ' With this True, the noon-line and minute tables write position angles as degrees and
        ' minutes, while False switches them to grads with two decimals.
        flagOptDegSex = True
        ' The remaining flags start False, so no grid or table counts as already built when the
        ' form opens.
        flagCentreOut = False
        flagGrilleDéclinaison = False
        flagGrilleMéridienne = False
        flagGrilleHeuresLégales = False
        flagTableauTemBabItaFait = False
        flagGrilleTemBabItaFait1 = False
        flagGrilleTemBabItaFait2 = False
        flagGrilleTemBabItaFait3 = False
        flagHTU_HTM = False
        flagModifTable = False
        flagAzimutHauteurFait = False
        flagHeuresSidéralesFait = False
        flagLigneDeclinaison = False

        ' ReDim without Preserve drops any earlier contents and leaves one element at index 0.
        ' Builders such as the noon-line routines size DMéri again before filling it.
        ReDim TBi(0), CooTbi(0), HTempo(0, 0), NHTem(0), TabTempo(0), TabHTL(0, 0), NumTabTempo(0)
        ReDim HBabylo(0, 0), HBABY(0, 0), NHBab(0), TabBabylo(0), NumTabBabylo(0)
        ReDim HItaliq(0, 0), HITAL(0, 0), NHIta(0), TabItali(0), NumTabItali(0)
        ReDim LgHPhh(0, 0), lgEAhh(0, 0), LgHPbr(0, 0), lgEAbr(0, 0), NHH(0)
        ReDim TBAzi(0, 0), TBHt(0, 0), DAzi(0, 0), TDAzi(0, 0), DHaut(0, 0), TiDHaut(0, 0)
        ReDim DssCad(0), DssTab(0), DssSty(0), DssS(0), DssTabH(0)
        ReDim AABB(0), Trame(0), CAni(0), DCAni(0, 0), TabAni(0)
        ReDim MHP(0), MEA(0), DCMéri(0), DMéri(0), TabMEA(0), TabMHP(0), EqTpHL(0)
        ReDim StStSt(0), DrHor(0, 0), HeureXY(0), TabHeure(0), TabDec(0)
        ReDim TA(0), TB(0), TC(0), TD(0), TE(0), TF(0), TG(0)
    End Sub

End Class
