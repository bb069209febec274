' Loads the document list shown in the Tabelka grid whenever a node of trDrzewoKategorii is
' selected. The handler maps the node's text to one of two filters: a single document type, looked
' up by its Skrot through cTypDok, or a date range over all types whose typdok row has rodzaj 0.
' It then builds an SQL query against the dok table for that filter. An optional lower bound on
' the issue date, derived from mDanePodstawowe.IleLatWyswietalc, is appended to every query. The
' query runs as an ADODB Recordset on Glo.conect, an OleDbDataAdapter copies it into a fresh
' form-level DataSet as table Customers, and the grid is rebound to that table.
Imports ADODB
Imports FastReport
Imports System.Data.OleDb
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports System.Management
Imports PoleTekstowe

Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on every selection change. Each branch of the Select Case, Case Else included, opens
    ''' rs, so the copy into the DataSet after it always has a Recordset to read.
    ''' </summary>
    Private Sub trDrzewoKategorii_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trDrzewoKategorii.AfterSelect
        ' rs holds the query result; da is used only to copy rs into a DataSet and never runs SQL
        ' itself.
        Dim rs As New Recordset
        Dim da As New OleDbDataAdapter
        ' Stays empty unless the years setting is positive, and then the queries carry no extra
        ' date bound. When set, it begins with " and " because every query appends it after an
        ' existing where condition.
        Dim sql2 As String = ""
        Dim data As Date
        Dim data2 As Date
        ' Several type variables are shared by more than one branch, but each branch creates a new
        ' cTypDok before reading its Id, and only the branch actually taken assigns them, so their
        ' values never mix.
        Dim Typ As cTypDok
        Dim TypID As Long
        Dim TypK As cTypDok
        Dim TypKID As Long
        Dim TypF_walutowe As cTypDok
        Dim TypF_walutoweID As Long
        Dim TypKF_walutowe As cTypDok
        Dim TypKF_walutoweID As Long
        Dim TypFm As cTypDok
        Dim TypFmID As Long
        Dim TypKFm As cTypDok
        Dim TypKFmID As Long
        Dim TypKFv As cTypDok
        Dim TypKFvID As Long
        Dim TypFv As cTypDok
        Dim TypFvID As Long
        Dim TypPr As cTypDok
        Dim TypPrID As Long
        Dim TypPrr As cTypDok
        Dim TypPrrID As Long

        ' Range bounds for the month, quarter and year branches. The 0 and 1 suffixes do not
        ' consistently mean start and end, so check each branch to see which one is the lower
        ' bound.
        Dim data_d0 As Date
        Dim data_d1 As Date
        Dim data_k0 As Date
        Dim data_k1 As Date
        Dim data_r0 As Date
        Dim data_r1 As Date

        ' odfiltrowuje dane 
        If mDanePodstawowe.IleLatWyswietalc > 0 Then
            ' Builds the first day of a window of whole calendar years ending with the current
            ' one; a setting of 0 or less skips the bound entirely.
            data = Now.Date
            data = data.AddDays(-data.Day + 1) 'przenosi date na poczatek miesiaca
            data = data.AddMonths(-data.Month + 1) 'przenosi date na poczatek roku
            ' Example: on day 17 of month 5 with the setting at 2, the two steps above give day 1
            ' of month 1 of this year, and going back 2 - 1 = 1 year gives the first day of last
            ' year, so two calendar years are shown.
            data = data.AddYears(-mDanePodstawowe.IleLatWyswietalc + 1)

            ' CStr turns the date into text in the current culture's format, and any dots become
            ' slashes before it is wrapped in # marks, the date literal delimiter of Access SQL.
            ' Every date filter in this method is built the same way.
            sql2 = " and wyst>=#" & Replace(CStr(data), ".", "/") & "#"
        End If

        ' Node captions are matched as exact strings. Renaming or respelling a tree node without
        ' changing its Case sends it to Case Else, which lists all rodzaj 0 types.
        Select Case trDrzewoKategorii.SelectedNode.Text
            Case "Rachunki uproszczone"
                ' Each single-type branch follows the same steps: a new cTypDok on mBaza gets its
                ' Skrot, CzyJest is called, and the Id read afterwards is concatenated into the
                ' typ filter. The query therefore depends on Id being set by the time CzyJest
                ' returns.
                Typ = New cTypDok(mBaza)
                Typ.Skrot = "RUP"
                Typ.CzyJest()
                TypID = Typ.Id

                ' Every branch selects the same columns in the same order, so the table loaded
                ' into the grid has one shape whichever node is chosen; a change to this list must
                ' be repeated in every branch. rozl is 'Tak' only when zaplacony equals 1; null or
                ' any other value shows as 'Nie'. Rows come newest issue date first, with ties
                ' broken by id and then nr, both descending.
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Korekty rach. upr."
                TypK = New cTypDok(mBaza)
                TypK.Skrot = "KRU"
                TypK.CzyJest()
                TypKID = TypK.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypKID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Rachunki"
                Typ = New cTypDok(mBaza)
                Typ.Skrot = "RAC"
                Typ.CzyJest()
                TypID = Typ.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Korekty rachunków"
                Typ = New cTypDok(mBaza)
                Typ.Skrot = "KRA"
                Typ.CzyJest()
                TypID = Typ.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            ' The RAW and FVW branches share TypF_walutowe and its Id variable, and KRAW and KFVW
            ' share TypKF_walutowe. Only one branch runs per call, so the shared names hold just
            ' that branch's type.
            Case "Rachunki walutowe"
                TypF_walutowe = New cTypDok(mBaza)
                TypF_walutowe.Skrot = "RAW"
                TypF_walutowe.CzyJest()
                TypF_walutoweID = TypF_walutowe.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypF_walutoweID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Korekty rachunków walutowych"
                TypKF_walutowe = New cTypDok(mBaza)
                TypKF_walutowe.Skrot = "KRAW"
                TypKF_walutowe.CzyJest()
                TypKF_walutoweID = TypKF_walutowe.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypKF_walutoweID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Faktury walutowe"
                TypF_walutowe = New cTypDok(mBaza)
                TypF_walutowe.Skrot = "FVW"
                TypF_walutowe.CzyJest()
                TypF_walutoweID = TypF_walutowe.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypF_walutoweID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Korekty faktur walutowych"
                TypKF_walutowe = New cTypDok(mBaza)
                TypKF_walutowe.Skrot = "KFVW"
                TypKF_walutowe.CzyJest()
                TypKF_walutoweID = TypKF_walutowe.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypKF_walutoweID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Faktury marża"
                TypFm = New cTypDok(mBaza)
                TypFm.Skrot = "FM"
                TypFm.CzyJest()
                TypFmID = TypFm.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                           " where typ in (" & TypFmID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Korety Faktur marża"
                TypKFm = New cTypDok(mBaza)
                TypKFm.Skrot = "KFM"
                TypKFm.CzyJest()
                TypKFmID = TypKFm.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                           " where typ in (" & TypKFmID & ") " & sql2 & " order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Faktury"
                TypFv = New cTypDok(mBaza)
                TypFv.Skrot = "FV"
                TypFv.CzyJest()
                TypFvID = TypFv.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                                " where typ in (" & TypFvID & ") " & sql2 & "  order by wyst desc,id desc, nr desc ", Glo.conect)

            Case "Proformy"
                TypPr = New cTypDok(mBaza)
                TypPr.Skrot = "FPV"
                TypPr.CzyJest()
                TypPrID = TypPr.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                          " where typ in (" & TypPrID & ") " & sql2 & " order by wyst desc,id desc, nr desc", Glo.conect)

            Case "Proformy bez VAT"
                TypPrr = New cTypDok(mBaza)
                TypPrr.Skrot = "PRR"
                TypPrr.CzyJest()
                TypPrrID = TypPrr.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                       " where typ in (" & TypPrrID & ") " & sql2 & " order by wyst desc,id desc, nr desc", Glo.conect)

            Case "Proformy walutowe"
                ' Declared inside the Case block, so these names are visible only within this
                ' branch; the paragon and intra-community branches below are scoped the same way.
                Dim typPFW As New cTypDok(mBaza)
                typPFW.Skrot = "PFW"
                typPFW.CzyJest()
                Dim typPFWID As Long = typPFW.Id
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                      " where typ in (" & typPFWID & ") " & sql2 & " order by wyst desc,id desc, nr desc", Glo.conect)


            Case "Korekty faktur"
                TypKFv = New cTypDok(mBaza)
                TypKFv.Skrot = "KFV"
                TypKFv.CzyJest()
                TypKFvID = TypKFv.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                       " where typ in (" & TypKFvID & ") " & sql2 & "  order by wyst desc,id desc, nr desc   ", Glo.conect)

            Case "Paragony"

                Dim typPar As New cTypDok(mBaza)
                typPar.Skrot = "PAR"
                typPar.CzyJest()
                Dim typParID As Long = typPar.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                            " where typ in (" & typParID & ") " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)


            Case "Korekty paragonów"
                Dim typParK As New cTypDok(mBaza)
                typParK.Skrot = "KPA"
                typParK.CzyJest()
                Dim typParIDK As Long = typParK.Id

                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                            " where typ in (" & typParIDK & ") " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)


            Case "Wewnątrzwspólnotowe"

                Dim typVwe As New cTypDok(mBaza)
                typVwe.Skrot = "WDT"
                typVwe.CzyJest()
                Dim typVweID As Long = typVwe.Id
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                            " where typ in (" & typVweID & ") " & sql2 & "  order by wyst desc,id desc, nr desc  ", Glo.conect)


            Case "Korekty Wewnątrzwspólnotowe"
                Dim wkv As New cTypDok(mBaza)
                wkv.Skrot = "KWDT"
                wkv.CzyJest()
                Dim wkvID As Long = wkv.Id
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                            " where typ in (" & wkvID & ") " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            ' Rows whose zaplacony is NULL are listed here too, as the rozl column shows them
            ' as 'Nie'.
            Case "Nierozliczone"
                ' Only types whose typdok row has rodzaj 0 are searched. A zaplacony value other
                ' than 0, 1 or null is shown as 'Nie' by rozl, yet this condition does not select
                ' it.
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok " & _
                        " where typ in (select id from typdok where rodzaj=0) and (zaplacony=0 or zaplacony is null) " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            ' Compares wyst for equality with today's date literal, and the optional years bound
            ' in sql2 is added on top.
            Case "Dzisiaj"
                data = Now.Date
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and wyst=#" & Replace(CStr(data), ".", "/") & "# " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Wczoraj"
                data = Now.Date
                ' Yesterday is derived by subtracting one day from today, so on the first day of a
                ' month it falls on the last day of the previous month.
                data2 = data.AddDays(-1)
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and wyst=#" & Replace(CStr(data2), ".", "/") & "# " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Bieżący miesiąc"
                data = Now.Date
                ' Example: on day 17, AddDays(-16) gives day 1 of the current month, and the range
                ' runs from that day to today inclusive.
                data_d0 = data.AddDays(-data.Day + 1)
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_d0), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data), ".", "/") & "#)) " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Poprzedni miesiąc"
                data = Now.Date
                ' Subtracting the full day number lands on the last day of the previous month
                ' whatever its length. On day 17 of month 5 this gives the last day of month 4,
                ' and the next two steps give day 1 of month 4; stepping back from day 1 means the
                ' month shift never meets a missing day.
                data_d0 = data.AddDays(-data.Day) 'koniec poprzedniego miesiaca
                data_d1 = data.AddDays(-data.Day + 1)
                data_d1 = data_d1.AddMonths(-1) 'pocztek miesiaca przednego
                ' sql2 still applies here. With the setting at 1, its bound is the first day of
                ' the current year, so in month 1 this range returns no rows. The same holds for
                ' the previous-quarter branch in the first quarter and for the previous-year
                ' branch in any month.
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_d1), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data_d0), ".", "/") & "#)) " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Bieżący kwartał"
                data = Now.Date
                data_k0 = data.AddDays(-data.Day + 1) 'pocztek miesiaca naleciaco
                ' Unary minus binds tighter than Mod, so this is (-(month - 1)) Mod 3, and VB's
                ' Mod keeps the dividend's sign, giving 0, -1 or -2 months back. Example: month 5
                ' gives -4 Mod 3 = -1, so day 1 of month 4; month 12 gives -11 Mod 3 = -2, so
                ' month 10; month 1 stays put.
                data_k0 = data_k0.AddMonths(-(data_k0.Month - 1) Mod 3) 'pocztek kwartau
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_k0), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data), ".", "/") & "#)) " & sql2 & " order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Poprzedni kwartał"
                data = Now.Date
                data_k0 = data.AddDays(-data.Day + 1) 'pocztek miesiaca naleciaco
                data_k0 = data_k0.AddMonths(-(data_k0.Month - 1) Mod 3) 'pocztek kwartau naleciacego
                ' The end of the previous quarter is one day before the current quarter's start,
                ' and it must be taken before data_k0 is moved back. In month 2, for instance, the
                ' quarter starts at month 1, so data_k1 is the last day of month 12 of last year
                ' and data_k0 becomes day 1 of month 10 of last year.
                data_k1 = data_k0.AddDays(-1) 'koniec kwartau
                data_k0 = data_k0.AddMonths(-3)
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_k0), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data_k1), ".", "/") & "#)) " & sql2 & "  order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Bieżący rok"
                data = Now.Date
                data_r0 = data.AddDays(-data.Day + 1) 'pocztek miesiaca naleciaco
                ' Example: on day 17 of month 5, the previous step gives day 1 of month 5, and
                ' AddMonths(-4) gives day 1 of month 1.
                data_r0 = data_r0.AddMonths(-data_r0.Month + 1) 'pocztek roku
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_r0), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data), ".", "/") & "#)) " & sql2 & "  order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case "Poprzedni rok"
                data = Now.Date
                data_r0 = data.AddDays(-data.Day + 1) 'pocztek miesiaca naleciaco
                data_r0 = data_r0.AddMonths(-data_r0.Month + 1) 'pocztek roku naleciacego
                ' The start a year earlier is taken from the first of the current year before
                ' data_r0 is stepped back a day. In the reverse order, data_r1 would land on the
                ' last day of the year before last, one day too early.
                data_r1 = data_r0.AddYears(-1)
                data_r0 = data_r0.AddDays(-1)
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                        " where typ in (select id from typdok where rodzaj=0) and ((wyst>=#" & Replace(CStr(data_r1), ".", "/") & "#) and (wyst<=#" & Replace(CStr(data_r0), ".", "/") & "#)) " & sql2 & "  order by wyst desc,id desc, nr desc  ", Glo.conect)

            Case Else
                ' Reached by any node text not listed above, including an empty or renamed
                ' caption. It lists every rodzaj 0 type, limited only by the optional years bound.
                rs.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent,nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok" & _
                         " where typ in (select id from typdok where rodzaj=0) " & sql2 & "  order by wyst desc,id desc, nr desc  ", Glo.conect)

        End Select

        Try
            ' A new DataSet is needed each time because Fill adds rows to an existing table of the
            ' same name. Reusing the old one would append this selection's rows to the previous
            ' ones instead of replacing them.
            myDataSet = New DataSet
        Catch
        End Try

        ' This Fill overload reads the ADODB Recordset and copies its rows into a table named
        ' Customers, creating that table with the query's columns.
        da.Fill(myDataSet, rs, "Customers")
        ' The table name given here must match the one used by Fill; otherwise the grid would bind
        ' to a member that does not exist.
        Tabelka.SetDataBinding(myDataSet, "Customers")

    End Sub


End Class
