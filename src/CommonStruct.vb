''' <summary>
''' Groups the program's record shapes as Structures nested in one class, each holding the fields
''' for one kind of row or result. The kinds are the login user, an operation log entry, company
''' settings, several master records, search-list rows, a remittance result, report parameters and a
''' payment-confirmation result. Fields declared with Dim inside a Structure are Public, so callers
''' read and write them directly. Most structures pair a constructor with an Overloads Set method
''' that assigns the same fields from the same parameters, so a variable can be filled at creation
''' or refilled later. Being value types, they are copied field by field on assignment or ByVal
''' passing.
''' </summary>
Public Class CommonStruct
    ''' <summary>
    ''' ログイン情報
    ''' </summary>
    Public Structure LoginInfo
        '2.38 UPD START
        Dim LoginUserID As String                 'ログインユーザID
        ''' <summary>
        ''' Both names are filled only by the constructor or SetLoginInfo below; nothing here trims
        ''' or checks them.
        ''' </summary>
        Dim LoginUserMei As String                'ログインユーザ名
        Dim LoginRoleID As String                 'ログインユーザロール
        '2.38 UPD END

        Public Sub New(strUserID As String, strUserMei As String, strRoleID As String)
            ' A Structure always keeps an implicit parameterless constructor as well, so a
            ' LoginInfo declared without New, or made with New LoginInfo(), has all three fields
            ' Nothing until this overload or SetLoginInfo fills them.
            Me.LoginUserID = strUserID
            Me.LoginUserMei = strUserMei
            Me.LoginRoleID = strRoleID
        End Sub

        ''' <summary>
        ''' Assigns the same three fields as the constructor, in place, on the variable it is called
        ''' on. A LoginInfo copied elsewhere before the call keeps its old values, and calling this
        ''' on a value read from a collection indexer or returned by a function changes only a
        ''' temporary copy.
        ''' </summary>
        Public Overloads Sub SetLoginInfo(strUserID As String, strUserMei As String, strRoleID As String)
            Me.LoginUserID = strUserID
            Me.LoginUserMei = strUserMei
            Me.LoginRoleID = strRoleID
        End Sub
    End Structure

    ''' <summary>
    ''' 操作ログ
    ''' </summary>
    Public Structure OpeLog
        ''' <summary>
        ''' Integer, and filled from a parameter whose name starts with str; the parameter's
        ''' declared type, not its prefix, decides what callers must pass.
        ''' </summary>
        Dim LogKind As Integer                'ログ種別
        Dim Hasseimoto As String                 '発生元
        Dim Messege As String                'メッセージ

        ''' <summary>
        ''' Stores the three arguments unchanged, with no check on the kind value or on empty or
        ''' Nothing strings, so later readers of the fields see exactly what the caller passed.
        ''' </summary>
        Public Sub New(strLogKind As Integer, strHasseimoto As String, strMessege As String)
            Me.LogKind = strLogKind
            Me.Hasseimoto = strHasseimoto
            Me.Messege = strMessege
        End Sub

        ''' <summary>
        ''' Refills an existing OpeLog with the constructor's assignments so one variable can be
        ''' reused for successive entries; each call overwrites all three fields and keeps nothing
        ''' from the previous entry.
        ''' </summary>
        Public Overloads Sub SetOpeLog(strLogKind As Integer, strHasseimoto As String, strMessege As String)
            Me.LogKind = strLogKind
            Me.Hasseimoto = strHasseimoto
            Me.Messege = strMessege
        End Sub
    End Structure
    ''' <summary>
    ''' 会社情報
    ''' </summary>
    Public Structure CompanyInfo
        ''' <summary>
        ''' Company-wide settings row of 55 fields, each set once by the constructor and again by
        ''' SetLoginInfo below, in the same order as they are declared here.
        ''' </summary>
        Dim Companyid As Integer                 '会社ID
        Dim Companymei As String                  '会社名
        Dim Companymeikana As String              '会社名かな
        Dim Daihyomei As String                   '代表者名
        Dim Tel As String                         '電話番号
        Dim Fax As String                         'FAX
        Dim Mail As String                        'メール
        Dim Postcd As String                      '郵便番号
        Dim Addr1 As String                       '住所1
        Dim Addr2 As String                       '住所2
        Dim Addr3 As String                       '住所3
        ''' <summary>
        ''' The Integer kbn and keta fields from here down are stored exactly as given; this
        ''' structure does no range or value check on any of them.
        ''' </summary>
        Dim Taxhasukbn As Integer                'TAXIN/TAXOUT消費税端数区分
        Dim Dailycalcketa As Integer              '日割計算桁
        Dim Dailycalchasukbn As Integer          '日割計算端数区分
        Dim Kanrifeecalcketa As Integer           '管理費計算桁
        Dim Kanrifeecalchasukbn As Integer        '管理費計算端数区分
        Dim Otherhasukbn As Integer              'その他計算項目端数区分
        Dim Nyukinmonthkbn As Integer             '入金月区分
        Dim Nyukindatekbn As Integer              '入金日区分
        Dim Sokinmonthkbn As Integer             '送金月区分
        Dim Sokindate As Integer                 '送金日区分
        Dim Calcrule As Integer                   '消費税計算ルール
        Dim Taxinckbn As Integer
        ''' <summary>
        ''' Decimal, so an amount here keeps its fractional digits exactly, unlike the Integer
        ''' fields around it.
        ''' </summary>
        Dim Teigaku As Decimal
        Dim Kanrifeekazeikbn As Integer
        Dim Kanrifeeinckbn As Integer
        Dim Kanrifeeseikyukbnkeiyaku As Integer
        Dim Kanrifeeseikyukbncancel As Integer   '追加
        Dim Mangakusokinkbn As Integer           '追加
        Dim Seikyumonthkbn As Integer
        Dim Seikyudate As Integer
        Dim Match1 As Integer
        Dim Match2 As Integer
        Dim Match3 As Integer
        Dim Fukususeikyuptn As Integer
        ''' <summary>
        ''' Decimal like Teigaku, so fractional amounts are kept exactly.
        ''' </summary>
        Dim Koteigaku As Decimal
        Dim Autohiwaricalc As Integer
        Dim Keiyakustatusdefault As Integer
        ''' <summary>
        ''' Date is a value type, so a CompanyInfo not filled by the constructor or SetLoginInfo
        ''' holds Date.MinValue here, which is the value VB gives Nothing for a Date.
        ''' </summary>
        Dim Ownstartdatedefault As Date
        ''' <summary>
        ''' Held as Integer rather than Boolean, so any whole number can be stored; the structure
        ''' does not limit it to two values.
        ''' </summary>
        Dim Sokinprocessingflg As Integer
        Dim Machingprocessingflg As Integer
        Dim Canceldays As Integer
        ''' <summary>
        ''' The fields from here to YachinMikaishuAlert come in threes, ending in l, h and Alert,
        ''' for four measures; each is stored as given, with no check relating one to another.
        ''' </summary>
        Dim EmptyCountl As Integer
        Dim EmptyCounth As Integer
        Dim EmptyCountAlert As Integer
        ''' <summary>
        ''' Declared Integer although the constructor and SetLoginInfo receive deccancelratel and
        ''' deccancelrateh as Decimal. The assignment converts by VB's narrowing rule, rounding to
        ''' the nearest whole number with ties to even, so 12.5 is stored as 12, 13.5 as 14 and 0.4
        ''' as 0. A value outside Integer range throws OverflowException.
        ''' </summary>
        Dim CancelRatel As Integer
        Dim CancelRateh As Integer
        Dim CancelRateAlert As Integer
        Dim EmptyKikanl As Integer
        Dim EmptyKikanh As Integer
        Dim EmptyKikanAlert As Integer
        ''' <summary>
        ''' Also Integer while filled from the Decimal parameters decyachinmikaishul and
        ''' decyachinmikaishuh, so the same rounding applies: 99.5 becomes 100 and 98.5 becomes 98.
        ''' </summary>
        Dim YachinMikaishul As Integer
        Dim YachinMikaishuh As Integer
        Dim YachinMikaishuAlert As Integer
        ''' <summary>
        ''' Kept as a String, so every character, leading zeros included, is preserved exactly as
        ''' passed.
        ''' </summary>
        Dim regNumber As String                   '適格請求書発行事業者登録番号

        ''' <summary>
        ''' Takes one positional argument per field, 55 in all, in declaration order. Many
        ''' neighbouring parameters are Integer, so an argument passed one place off still compiles
        ''' and lands in the wrong field; named arguments such as intMatch2:=value avoid that. A
        ''' field added to the structure must be added here and to SetLoginInfo, or it stays at its
        ''' default.
        ''' </summary>
        Public Sub New(intCompanyid As Integer, strCompanymei As String, strCompanymeikana As String, strDaihyomei As String,
                       strTel As String, strFax As String, strMail As String, strPostcd As String,
                       strAddr1 As String, strAddr2 As String, strAddr3 As String,
                       intTaxhasukbn As Integer, intDailycalcketa As Integer, intDailycalchasukbn As Integer, intKanrifeecalcketa As Integer,
                       intKanrifeecalchasukbn As Integer, intOtherhasukbn As Integer, intNyukinmonthkbn As Integer, intNyukindatekbn As Integer,
                       intSokinmonthkbn As Integer, intSokindate As Integer, intCalcrule As Integer, intTaxinckbn As Integer,
                        decTeigaku As Decimal, intKanrifeekazeikbn As Integer, intKanrifeeinckbn As Integer, intKanrifeeseikyukbnkeiyaku As Integer,
                        intKanrifeeseikyukbncancel As Integer, intMangakusokinkbn As Integer, intSeikyumonthkbn As Integer, intSeikyudate As Integer,
                        intMatch1 As Integer, intMatch2 As Integer, intMatch3 As Integer, intFukususeikyuptn As Integer,
                        decKoteigaku As Decimal, intAutohiwaricalc As Integer, intkeiyakustatusdefault As Integer, dtownstartdatedefault As Date,
                        intSokinprocessingflg As Integer, intmachingprocessingflg As Integer,
                       intcanceldays As Integer, intemptycountl As Integer, intemptycounth As Integer, intemptycountalert As Integer, deccancelratel As Decimal,
                       deccancelrateh As Decimal, intcancelratealert As Integer, intemptykikanl As Integer, intemptykikanh As Integer, intemptykikanalert As Integer,
                       decyachinmikaishul As Decimal, decyachinmikaishuh As Decimal, intyachinmikaishualert As Integer, strreg_number As String)
            Me.Companyid = intCompanyid
            Me.Companymei = strCompanymei
            Me.Companymeikana = strCompanymeikana
            Me.Daihyomei = strDaihyomei
            Me.Tel = strTel
            Me.Fax = strFax
            Me.Mail = strMail
            Me.Postcd = strPostcd
            Me.Addr1 = strAddr1
            Me.Addr2 = strAddr2
            Me.Addr3 = strAddr3
            Me.Taxhasukbn = intTaxhasukbn
            Me.Dailycalcketa = intDailycalcketa
            Me.Dailycalchasukbn = intDailycalchasukbn
            Me.Kanrifeecalcketa = intKanrifeecalcketa
            Me.Kanrifeecalchasukbn = intKanrifeecalchasukbn
            Me.Otherhasukbn = intOtherhasukbn
            Me.Nyukinmonthkbn = intNyukinmonthkbn
            Me.Nyukindatekbn = intNyukindatekbn
            Me.Sokinmonthkbn = intSokinmonthkbn
            Me.Sokindate = intSokindate
            Me.Calcrule = intCalcrule
            Me.Taxinckbn = intTaxinckbn
            Me.Teigaku = decTeigaku                                     '定額
            Me.Kanrifeekazeikbn = intKanrifeekazeikbn
            Me.Kanrifeeinckbn = intKanrifeeinckbn
            Me.Kanrifeeseikyukbnkeiyaku = intKanrifeeseikyukbnkeiyaku
            Me.Kanrifeeseikyukbncancel = intKanrifeeseikyukbncancel     '追加
            Me.Mangakusokinkbn = intMangakusokinkbn                     '追加
            Me.Seikyumonthkbn = intSeikyumonthkbn
            Me.Seikyudate = intSeikyudate
            Me.Match1 = intMatch1
            Me.Match2 = intMatch2
            Me.Match3 = intMatch3
            Me.Fukususeikyuptn = intFukususeikyuptn                     '複数請求パターン
            Me.Koteigaku = decKoteigaku                                 '固定額
            Me.Autohiwaricalc = intAutohiwaricalc                       '自動日割計算
            '2.45 ADD START
            Me.Keiyakustatusdefault = intkeiyakustatusdefault               '契約状態　デフォルト値
            ' Whatever Date the caller passes is stored, Date.MinValue included; no default is
            ' substituted here.
            Me.Ownstartdatedefault = dtownstartdatedefault                  ' 所属開始日　デフォルト値
            Me.Sokinprocessingflg = intSokinprocessingflg                  '送金処理中フラグ
            Me.Machingprocessingflg = intmachingprocessingflg                  '照合処理中フラグ
            '2.45 ADD END
            '2.45 UPD START

            Me.Canceldays = intcanceldays
            ' These twelve assignments follow the parameter list three per measure; keeping the
            ' parameter order and this order aligned is what makes each value reach its own field.
            Me.EmptyCountl = intemptycountl
            Me.EmptyCounth = intemptycounth
            Me.EmptyCountAlert = intemptycountalert
            ' Decimal argument into an Integer field, rounded as described at CancelRatel: 2.5 is
            ' stored as 2, 3.5 as 4.
            Me.CancelRatel = deccancelratel
            Me.CancelRateh = deccancelrateh
            Me.CancelRateAlert = intcancelratealert
            Me.EmptyKikanl = intemptykikanl
            Me.EmptyKikanh = intemptykikanh
            Me.EmptyKikanAlert = intemptykikanalert
            ' The same Decimal-to-Integer rounding applies to both YachinMikaishu values here.
            Me.YachinMikaishul = decyachinmikaishul
            Me.YachinMikaishuh = decyachinmikaishuh
            Me.YachinMikaishuAlert = intyachinmikaishualert
            Me.regNumber = strreg_number                               '適格請求書発行事業者登録番号
            '2.45 UPD END
        End Sub

        ''' <summary>
        ''' Unrelated to LoginInfo.SetLoginInfo despite the shared name: this one refills a
        ''' CompanyInfo in place. It takes the same 55 parameters, in the same order, as the
        ''' constructor and makes the same assignments. The two parameter lists are written out
        ''' separately, so a change to one must be copied to the other.
        ''' </summary>
        Public Overloads Sub SetLoginInfo(intCompanyid As Integer, strCompanymei As String, strCompanymeikana As String, strDaihyomei As String,
                        strTel As String, strFax As String, strMail As String, strPostcd As String,
                        strAddr1 As String, strAddr2 As String, strAddr3 As String,
                        intTaxhasukbn As Integer, intDailycalcketa As Integer, intDailycalchasukbn As Integer, intKanrifeecalcketa As Integer,
                        intKanrifeecalchasukbn As Integer, intOtherhasukbn As Integer, intNyukinmonthkbn As Integer, intNyukindatekbn As Integer,
                        intSokinmonthkbn As Integer, intSokindate As Integer, intCalcrule As Integer, intTaxinckbn As Integer,
                        decTeigaku As Decimal, intKanrifeekazeikbn As Integer, intKanrifeeinckbn As Integer, intKanrifeeseikyukbnkeiyaku As Integer,
                        intKanrifeeseikyukbncancel As Integer, intMangakusokinkbn As Integer, intSeikyumonthkbn As Integer, intSeikyudate As Integer,
                        intMatch1 As Integer, intMatch2 As Integer, intMatch3 As Integer, intFukususeikyuptn As Integer,
                        decKoteigaku As Decimal, intAutohiwaricalc As Integer, intkeiyakustatusdefault As Integer, dtownstartdatedefault As Date,
                        intSokinprocessingflg As Integer, intmachingprocessingflg As Integer,
                       intcanceldays As Integer, intemptycountl As Integer, intemptycounth As Integer, intemptycountalert As Integer, deccancelratel As Decimal,
                       deccancelrateh As Decimal, intcancelratealert As Integer, intemptykikanl As Integer, intemptykikanh As Integer, intemptykikanalert As Integer,
                       decyachinmikaishul As Decimal, decyachinmikaishuh As Decimal, intyachinmikaishualert As Integer, strreg_number As String)
            Me.Companyid = intCompanyid
            Me.Companymei = strCompanymei
            Me.Companymeikana = strCompanymeikana
            Me.Daihyomei = strDaihyomei
            Me.Tel = strTel
            Me.Fax = strFax
            Me.Mail = strMail
            Me.Postcd = strPostcd
            Me.Addr1 = strAddr1
            Me.Addr2 = strAddr2
            Me.Addr3 = strAddr3
            Me.Taxhasukbn = intTaxhasukbn
            Me.Dailycalcketa = intDailycalcketa
            Me.Dailycalchasukbn = intDailycalchasukbn
            Me.Kanrifeecalcketa = intKanrifeecalcketa
            Me.Kanrifeecalchasukbn = intKanrifeecalchasukbn
            Me.Otherhasukbn = intOtherhasukbn
            Me.Nyukinmonthkbn = intNyukinmonthkbn
            Me.Nyukindatekbn = intNyukindatekbn
            Me.Sokinmonthkbn = intSokinmonthkbn
            Me.Sokindate = intSokindate
            Me.Calcrule = intCalcrule
            Me.Taxinckbn = intTaxinckbn
            Me.Teigaku = decTeigaku                                     '定額
            Me.Kanrifeekazeikbn = intKanrifeekazeikbn
            Me.Kanrifeeinckbn = intKanrifeeinckbn
            Me.Kanrifeeseikyukbnkeiyaku = intKanrifeeseikyukbnkeiyaku
            Me.Kanrifeeseikyukbncancel = intKanrifeeseikyukbncancel    '追加
            Me.Mangakusokinkbn = intMangakusokinkbn                     '追加
            Me.Seikyumonthkbn = intSeikyumonthkbn
            Me.Seikyudate = intSeikyudate
            Me.Match1 = intMatch1
            Me.Match2 = intMatch2
            Me.Match3 = intMatch3
            Me.Fukususeikyuptn = intFukususeikyuptn                     '複数請求パターン
            Me.Koteigaku = decKoteigaku                                 '固定額
            Me.Autohiwaricalc = intAutohiwaricalc '自動日割計算
            '2.45 ADD START
            Me.Keiyakustatusdefault = intkeiyakustatusdefault               '契約状態　デフォルト値
            Me.Ownstartdatedefault = dtownstartdatedefault                  ' 所属開始日　デフォルト値
            Me.Sokinprocessingflg = intSokinprocessingflg                  '送金処理中フラグ
            Me.Machingprocessingflg = intmachingprocessingflg                  '照合処理中フラグ
            '2.45 ADD END
            '2.45 UPD START

            Me.Canceldays = intcanceldays
            Me.EmptyCountl = intemptycountl
            Me.EmptyCounth = intemptycounth
            Me.EmptyCountAlert = intemptycountalert
            ' Same Decimal-to-Integer rounding as in the constructor: 7.5 is stored as 8, 6.5 as
            ' 6.
            Me.CancelRatel = deccancelratel
            Me.CancelRateh = deccancelrateh
            Me.CancelRateAlert = intcancelratealert
            Me.EmptyKikanl = intemptykikanl
            Me.EmptyKikanh = intemptykikanh
            Me.EmptyKikanAlert = intemptykikanalert
            ' Rounded the same way; a Decimal beyond Integer range throws here rather than being
            ' clipped.
            Me.YachinMikaishul = decyachinmikaishul
            Me.YachinMikaishuh = decyachinmikaishuh
            Me.YachinMikaishuAlert = intyachinmikaishualert
            Me.regNumber = strreg_number                               '適格請求書発行事業者登録番号
            '2.45 UPD END
        End Sub
    End Structure

    ''' <summary>
    ''' ユーザマスタ
    ''' </summary>
    Public Structure UserMst
        ''' <summary>
        ''' UserID and RoleID are Strings, the same type as LoginInfo's LoginUserID and LoginRoleID,
        ''' so values can move between the two structures without conversion.
        ''' </summary>
        Dim UserID As String 'ユーザID
        Dim UserMei As String 'ユーザ名(漢)
        Dim UserMeiKana As String 'ユーザ名カナ
        ''' <summary>
        ''' Set from the last, optional argument of the constructor and SetUserMst; when that
        ''' argument is omitted it takes the parameter's default rather than being left Nothing.
        ''' </summary>
        Dim PassWD As String 'パスワード
        Dim RoleID As String 'ロールID
        Dim RoleMei As String 'ロール名
        ''' <summary>
        ''' Kept as text; the structure neither parses nor compares it.
        ''' </summary>
        Dim UpdateTime As String 'レコード更新日時
        ''' <summary>
        ''' The parameter order differs from the field order, with PassWD declared before RoleID but
        ''' passed last. VB requires Optional parameters to follow all required ones, so the
        ''' password has to come last to be optional.
        ''' </summary>
        Public Sub New(strUserID As String, strUserMei As String, strUserMeiKana As String, strRoleID As String, strRoleMei As String, strUpdateTime As String, Optional strPassWD As String = "")
            Me.UserID = strUserID
            Me.UserMei = strUserMei
            Me.UserMeiKana = strUserMeiKana
            Me.RoleID = strRoleID
            Me.RoleMei = strRoleMei
            Me.UpdateTime = strUpdateTime
            Me.PassWD = strPassWD
        End Sub

        ''' <summary>
        ''' Same parameters and default as the constructor; omitting strPassWD overwrites any
        ''' password already held with the default instead of keeping the old one.
        ''' </summary>
        Public Overloads Sub SetUserMst(strUserID As String, strUserMei As String, strUserMeiKana As String, strRoleID As String, strRoleMei As String, strUpdateTime As String, Optional strPassWD As String = "")
            Me.UserID = strUserID
            Me.UserMei = strUserMei
            Me.UserMeiKana = strUserMeiKana
            Me.RoleID = strRoleID
            Me.RoleMei = strRoleMei
            Me.UpdateTime = strUpdateTime
            Me.PassWD = strPassWD
        End Sub
    End Structure


    ''' <summary>
    ''' 工作会社マスタ
    ''' </summary>
    Public Structure KYSMst
        Dim KYSID As Integer '工作会社ID
        Dim KYSMei As String '工作会社名(漢)
        Dim KYSMeiKana As String '工作会社名カナ
        ''' <summary>
        ''' An Integer code whose display text travels separately in KBN_MEI; both are stored as
        ''' passed, and nothing here keeps the two consistent.
        ''' </summary>
        Dim KYSKBN As Integer '工作会社区分
        Dim UpdateTime As String 'レコード更新日時

        '2.0 ADD START

        Dim KBN_MEI As String             '区分名
        Dim RENRAKU As String            '連絡先
        '2.0 ADD End

        Public Sub New(intKYSID As Integer, strKYSMei As String, strKYSMeiKana As String, intKYSKBN As Integer, strUpdateTime As String, strKBN_MEI As String, strRENRAKU As String)
            '2.0 UPDATE START
            Me.KYSID = intKYSID
            ' Each of the seven fields is assigned from its matching parameter; none is derived
            ' from another, so KBN_MEI is not looked up from KYSKBN.
            Me.KYSMei = strKYSMei
            Me.KYSMeiKana = strKYSMeiKana
            Me.KYSKBN = intKYSKBN
            Me.UpdateTime = strUpdateTime
            Me.KBN_MEI = strKBN_MEI
            Me.RENRAKU = strRENRAKU
            '2.0 UPDATE END

        End Sub
        ''' <summary>
        ''' All seven arguments are required, as in the constructor; there is no overload that
        ''' leaves KBN_MEI and RENRAKU unchanged while the other fields are refilled.
        ''' </summary>
        Public Overloads Sub SetKYSMst(intKYSID As Integer, strKYSMei As String, strKYSMeiKana As String, intKYSKBN As Integer, strUpdateTime As String, strKBN_MEI As String, strRENRAKU As String)
            '2.0 UPDATE START
            Me.KYSID = intKYSID
            Me.KYSMei = strKYSMei
            Me.KYSMeiKana = strKYSMeiKana
            Me.KYSKBN = intKYSKBN
            Me.UpdateTime = strUpdateTime
            Me.KBN_MEI = strKBN_MEI
            Me.RENRAKU = strRENRAKU
            '2.0 UPDATE END
        End Sub
    End Structure

    ''' <summary>
    ''' オーナーマスタ
    ''' </summary>
    Public Structure YanushiMst
        ''' <summary>
        ''' OWNERID and OWNERKBN are Integer, while the two names are Strings stored without
        ''' trimming or checks.
        ''' </summary>
        Dim OWNERID As Integer 'オーナーID
        Dim OWNERMei As String 'オーナー名(漢)
        Dim OWNERMeiKana As String 'オーナー名カナ
        Dim OWNERKBN As Integer 'オーナー区分
        Dim UpdateTime As String 'レコード更新日時

        ''' <summary>
        ''' Has the same five parameter types as the start of KYSMst's constructor, but the two are
        ''' distinct types and cannot be assigned to each other.
        ''' </summary>
        Public Sub New(intOWNERID As Integer, strOWNERMei As String, strOWNERMeiKana As String, intOWNERKBN As Integer, strUpdateTime As String)
            Me.OWNERID = intOWNERID
            Me.OWNERMei = strOWNERMei
            Me.OWNERMeiKana = strOWNERMeiKana
            Me.OWNERKBN = intOWNERKBN
            Me.UpdateTime = strUpdateTime
        End Sub
        ''' <summary>
        ''' Overwrites all five fields in place on this variable only; copies taken earlier keep
        ''' their values.
        ''' </summary>
        Public Overloads Sub SetYanushiMst(intOWNERID As Integer, strOWNERMei As String, strOWNERMeiKana As String, intOWNERKBN As Integer, strUpdateTime As String)
            Me.OWNERID = intOWNERID
            Me.OWNERMei = strOWNERMei
            Me.OWNERMeiKana = strOWNERMeiKana
            Me.OWNERKBN = intOWNERKBN
            Me.UpdateTime = strUpdateTime
        End Sub
    End Structure

    ''' <summary>
    ''' 業者マスタ
    ''' </summary>
    Public Structure GyoushaMst
        Dim GYSID As Integer '業者ID
        Dim GYSMei As String '業者名(漢)
        Dim GYSMeiKana As String '業者名カナ
        ''' <summary>
        ''' TANTOMei is the fourth parameter, between the kana name and UpdateTime, in both the
        ''' constructor and SetGyoushaMst.
        ''' </summary>
        Dim TANTOMei As String '担当者名
        Dim UpdateTime As String 'レコード更新日時

        'update start 2023/3/2　修理一般見積用
        Public Sub New(intGYSID As Integer, strGYSMei As String, strGYSMeiKana As String, strTANTOMei As String, strUpdateTime As String)
            Me.GYSID = intGYSID
            Me.GYSMei = strGYSMei
            Me.GYSMeiKana = strGYSMeiKana
            Me.TANTOMei = strTANTOMei
            Me.UpdateTime = strUpdateTime
        End Sub
        ''' <summary>
        ''' There is no partial setter, so refreshing only UpdateTime still means passing the other
        ''' four values again.
        ''' </summary>
        Public Overloads Sub SetGyoushaMst(intGYSID As Integer, strGYSMei As String, strGYSMeiKana As String, strTANTOMei As String, strUpdateTime As String)
            Me.GYSID = intGYSID
            Me.GYSMei = strGYSMei
            Me.GYSMeiKana = strGYSMeiKana
            Me.TANTOMei = strTANTOMei
            Me.UpdateTime = strUpdateTime
        End Sub
        'update end 2023/3/2　修理一般見積用

    End Structure

    ''' <summary>
    ''' 保証業者マスタ
    ''' </summary>
    Public Structure HoshoGYSMst
        ''' <summary>
        ''' Shares its first three field types with HoshoGysList below, which adds HoshoGysKeisho;
        ''' the two are separate types, so moving data between them means copying field by field.
        ''' </summary>
        Dim HoshoGysID As Integer '保証業者ID
        Dim HoshoGysMei As String '保証業者名(漢)
        Dim HoshoGysMeiKana As String '保証業者名カナ
        Dim UpdateTime As String 'レコード更新日時

        Public Sub New(intHoshoGysID As Integer, strHoshoGysMei As String, strHoshoGysMeiKana As String, strUpdateTime As String)
            Me.HoshoGysID = intHoshoGysID
            Me.HoshoGysMei = strHoshoGysMei
            Me.HoshoGysMeiKana = strHoshoGysMeiKana
            Me.UpdateTime = strUpdateTime
        End Sub
        ''' <summary>
        ''' Replaces all four fields, including UpdateTime, with the arguments given.
        ''' </summary>
        Public Overloads Sub SetHoshoGYSMst(intHoshoGysID As Integer, strHoshoGysMei As String, strHoshoGysMeiKana As String, strUpdateTime As String)
            Me.HoshoGysID = intHoshoGysID
            Me.HoshoGysMei = strHoshoGysMei
            Me.HoshoGysMeiKana = strHoshoGysMeiKana
            Me.UpdateTime = strUpdateTime
        End Sub
    End Structure

    ''' <summary>
    ''' ロールマスタ
    ''' </summary>
    Public Structure RoleMst
        ''' <summary>
        ''' A String, like LoginInfo.LoginRoleID and UserMst.RoleID, so role IDs compare as text
        ''' across these structures.
        ''' </summary>
        Dim ROLE_ID As String 'ロールID
        Dim ROLE_MEI As String 'ロール名
        Public Sub New(strROLE_ID As String, strROLE_MEI As String)
            Me.ROLE_ID = strROLE_ID
            Me.ROLE_MEI = strROLE_MEI
        End Sub
        ''' <summary>
        ''' Refills both fields in place; passing Nothing for either stores Nothing.
        ''' </summary>
        Public Overloads Sub SetRoleMst(strROLE_ID As String, strROLE_MEI As String)
            Me.ROLE_ID = strROLE_ID
            Me.ROLE_MEI = strROLE_MEI
        End Sub
    End Structure
    '2.38 UPD END

    ''' <summary>
    ''' 入金種別マスタ
    ''' </summary>
    Public Structure NyukinItemMst
        ''' <summary>
        ''' Integer key. SetteiKbn, ClassKbn and NyukinItemKeiyaku below are further Integer codes,
        ''' all stored without checks.
        ''' </summary>
        Dim NyukinItem As Integer
        Dim NyukinItemMei As String
        Dim NyukinItemMeiPr As String
        Dim SetteiKbn As Integer
        Dim ClassKbn As Integer
        Dim NyukinItemKeiyaku As Integer

        ''' <summary>
        ''' Argument types run Integer, String, String, Integer, Integer, Integer. The last three
        ''' are all Integer, so swapping them compiles without error and silently misplaces values.
        ''' </summary>
        Public Sub New(intNyukinItem As Integer, strNyukinItemMei As String, strNyukinItemMeiPr As String, intSetteiKbn As Integer, intClassKbn As Integer, intNyukinItemKeiyaku As Integer)
            Me.NyukinItem = intNyukinItem
            Me.NyukinItemMei = strNyukinItemMei
            Me.NyukinItemMeiPr = strNyukinItemMeiPr
            Me.SetteiKbn = intSetteiKbn
            Me.ClassKbn = intClassKbn
            Me.NyukinItemKeiyaku = intNyukinItemKeiyaku
        End Sub

        ''' <summary>
        ''' Same six parameters and assignments as the constructor, applied to an existing variable.
        ''' </summary>
        Public Overloads Sub SetNyukinItemMst(intNyukinItem As Integer, strNyukinItemMei As String, strNyukinItemMeiPr As String, intSetteiKbn As Integer, intClassKbn As Integer, intNyukinItemKeiyaku As Integer)
            Me.NyukinItem = intNyukinItem
            Me.NyukinItemMei = strNyukinItemMei
            Me.NyukinItemMeiPr = strNyukinItemMeiPr
            Me.SetteiKbn = intSetteiKbn
            Me.ClassKbn = intClassKbn
            Me.NyukinItemKeiyaku = intNyukinItemKeiyaku
        End Sub

    End Structure

    ''' <summary>
    ''' 問合せマスタ
    ''' </summary>
    Public Structure ToiawaseMst
        ''' <summary>
        ''' INQUIRY_NO is the only numeric field; every other field is a String stored as passed.
        ''' </summary>
        Dim INQUIRY_NO As Integer
        Dim INQUIRY_STATUS As String
        ''' <summary>
        ''' A String rather than a Date, so it is stored unparsed and compares as text: unpadded
        ''' "10" sorts before "9".
        ''' </summary>
        Dim RCPT_DATE As String
        Dim BUKKEN_MEI As String
        Dim ROOM_NO As String
        Dim RENRAKUSHA_MEI As String
        Dim RENRAKUSAKI As String
        Dim BUNRUI As String

        ''' <summary>
        ''' Eight positional arguments, the first an Integer and the other seven Strings, so any two
        ''' of the seven can be swapped without a compile error.
        ''' </summary>
        Public Sub New(intINQUIRY_NO As Integer, strINQUIRY_STATUS As String,
                       strRCPT_DATE As String, strBUKKEN_MEI As String,
                       strROOM_NO As String, strRENRAKUSHA_MEI As String, strRENRAKUSAKI As String, strBUNRUI As String)
            Me.INQUIRY_NO = intINQUIRY_NO
            Me.INQUIRY_STATUS = strINQUIRY_STATUS
            Me.RCPT_DATE = strRCPT_DATE
            Me.BUKKEN_MEI = strBUKKEN_MEI
            Me.ROOM_NO = strROOM_NO
            Me.RENRAKUSHA_MEI = strRENRAKUSHA_MEI
            Me.RENRAKUSAKI = strRENRAKUSAKI
            Me.BUNRUI = strBUNRUI
        End Sub

        ''' <summary>
        ''' Overwrites all eight fields with the same assignments as the constructor.
        ''' </summary>
        Public Overloads Sub SetToiawaseMst(intINQUIRY_NO As Integer, strINQUIRY_STATUS As String,
                       strRCPT_DATE As String, strBUKKEN_MEI As String,
                       strROOM_NO As String, strRENRAKUSHA_MEI As String, strRENRAKUSAKI As String, strBUNRUI As String)
            Me.INQUIRY_NO = intINQUIRY_NO
            Me.INQUIRY_STATUS = strINQUIRY_STATUS
            Me.RCPT_DATE = strRCPT_DATE
            Me.BUKKEN_MEI = strBUKKEN_MEI
            Me.ROOM_NO = strROOM_NO
            Me.RENRAKUSHA_MEI = strRENRAKUSHA_MEI
            Me.RENRAKUSAKI = strRENRAKUSAKI
            Me.BUNRUI = strBUNRUI
        End Sub

    End Structure

    ''' <summary>
    ''' 物件登録画面　物件選択画面　検索用
    ''' </summary>
    ''' <remarks>2.38 ADD</remarks>
    Public Structure BukkenList
        ''' <summary>
        ''' Holds display names alongside the matching IDs for the property, owner and person in
        ''' charge, so one row carries both.
        ''' </summary>
        Dim BukkenNO As Integer             '物件NO
        Dim BukkenMei As String             '物件名
        Dim BukkenMeiKana As String         '物件名カナ
        Dim OwnerMei As String             'オーナー名
        Dim TantoMei As String             '担当者名
        Dim BukkenID As Integer             '物件ID
        Dim OwnerID As Integer             'オーナーID
        ''' <summary>
        ''' A String, unlike the Integer OwnerID and BukkenID beside it; the constructor and
        ''' SetBukkenList take it last.
        ''' </summary>
        Dim TantoID As String             '担当者ID

        ''' <summary>
        ''' Names come first and IDs after, matching the field order; all eight values are stored
        ''' unchanged.
        ''' </summary>
        Public Sub New(intBukkenNO As Integer, strBukkenMei As String, strBukkenMeiKana As String,
                       strOwnerMei As String, strTantoMei As String, intBukkenID As Integer, intOwnerID As Integer, strTantoID As String)
            Me.BukkenNO = intBukkenNO
            Me.BukkenMei = strBukkenMei
            Me.BukkenMeiKana = strBukkenMeiKana
            Me.OwnerMei = strOwnerMei
            Me.TantoMei = strTantoMei
            Me.BukkenID = intBukkenID
            Me.OwnerID = intOwnerID
            Me.TantoID = strTantoID
        End Sub

        ''' <summary>
        ''' Same eight parameters as the constructor, refilling every field in place.
        ''' </summary>
        Public Overloads Sub SetBukkenList(intBukkenNO As Integer, strBukkenMei As String, strBukkenMeiKana As String,
                       strOwnerMei As String, strTantoMei As String, intBukkenID As Integer, intOwnerID As Integer, strTantoID As String)
            Me.BukkenNO = intBukkenNO
            Me.BukkenMei = strBukkenMei
            Me.BukkenMeiKana = strBukkenMeiKana
            Me.OwnerMei = strOwnerMei
            Me.TantoMei = strTantoMei
            Me.BukkenID = intBukkenID
            Me.OwnerID = intOwnerID
            Me.TantoID = strTantoID
        End Sub

    End Structure

    ''' <summary>
    ''' 物件登録画面　借入人選択画面　検索用
    ''' </summary>
    ''' <remarks>2.38 ADD</remarks>
    Public Structure KeiyakuList
        Dim BukkenNO As Integer             '物件NO
        Dim BukkenMei As String             '物件名
        Dim BukkenMeiKana As String         '物件名カナ
        ''' <summary>
        ''' RoomNO is a String while RoomID below is Integer, so the two hold different values and
        ''' are not interchangeable.
        ''' </summary>
        Dim RoomNO As String                '部屋NO
        ''' <summary>
        ''' One String, so whatever span it describes is held as a single preformatted text, not as
        ''' separate dates.
        ''' </summary>
        Dim KeiyakuKikan As String          '契約期間
        Dim OwnerMei As String              'オーナー名
        Dim TantoMei As String              '担当者名
        Dim KYSMei As String                '工作会社名
        Dim KeiyakuID As Integer            '契約ID
        Dim BukkenID As Integer             '物件ID
        Dim RoomID As Integer               '部屋ID
        Dim OwnerID As Integer              'オーナーID
        Dim TantoID As String               '担当者ID
        Dim KYSID As Integer                '工作会社（主）ID
        Dim KYSEQ As Integer                '工作会社EQ

        ''' <summary>
        ''' Fifteen positional arguments mixing Integer and String. The run intKeiyakuID,
        ''' intBukkenID, intRoomID, intOwnerID is four Integers in a row, where a misplaced argument
        ''' compiles silently.
        ''' </summary>
        Public Sub New(intBukkenNO As Integer, strBukkenMei As String, strBukkenMeiKana As String, strRoomNO As String, strKeiyakuKikan As String,
                       strOwnerMei As String, strTantoMei As String, strKYSMei As String, intKeiyakuID As Integer, intBukkenID As Integer, intRoomID As Integer, intOwnerID As Integer,
                       strTantoID As String, intKYSID As Integer, intKYSEQ As Integer)
            Me.BukkenNO = intBukkenNO
            Me.BukkenMei = strBukkenMei
            Me.BukkenMeiKana = strBukkenMeiKana
            Me.RoomNO = strRoomNO
            Me.KeiyakuKikan = strKeiyakuKikan
            Me.OwnerMei = strOwnerMei
            Me.TantoMei = strTantoMei
            Me.KYSMei = strKYSMei
            Me.KeiyakuID = intKeiyakuID
            Me.BukkenID = intBukkenID
            Me.RoomID = intRoomID
            Me.OwnerID = intOwnerID
            Me.TantoID = strTantoID
            Me.KYSID = intKYSID
            Me.KYSEQ = intKYSEQ
        End Sub

        ''' <summary>
        ''' Same fifteen parameters in the same order as the constructor, reassigning every field.
        ''' </summary>
        Public Overloads Sub SetKeiyakuList(intBukkenNO As Integer, strBukkenMei As String, strBukkenMeiKana As String, strRoomNO As String, strKeiyakuKikan As String,
                       strOwnerMei As String, strTantoMei As String, strKYSMei As String, intKeiyakuID As Integer, intBukkenID As Integer, intRoomID As Integer, intOwnerID As Integer,
                       strTantoID As String, intKYSID As Integer, intKYSEQ As Integer)
            Me.BukkenNO = intBukkenNO
            Me.BukkenMei = strBukkenMei
            Me.BukkenMeiKana = strBukkenMeiKana
            Me.RoomNO = strRoomNO
            Me.KeiyakuKikan = strKeiyakuKikan
            Me.OwnerMei = strOwnerMei
            Me.TantoMei = strTantoMei
            Me.KYSMei = strKYSMei
            Me.KeiyakuID = intKeiyakuID
            Me.BukkenID = intBukkenID
            Me.RoomID = intRoomID
            Me.OwnerID = intOwnerID
            Me.TantoID = strTantoID
            Me.KYSID = intKYSID
            Me.KYSEQ = intKYSEQ
        End Sub

    End Structure

    ''' <summary>
    ''' 保証業者一覧　検索用
    ''' </summary>
    ''' <remarks>2.38 ADD</remarks>
    Public Structure HoshoGysList
        Dim HoshoGysID As Integer              '保証業者ID
        Dim HoshoGysMei As String              '保証業者
        Dim HoshoGysMeiKana As String              '保証業者　カナ
        Dim HoshoGysKeisho As String              '保証業者　敬称

        ''' <summary>
        ''' Sets all four fields, including HoshoGysKeisho.
        ''' </summary>
        Public Sub New(intHoshoGysID As Integer, strHoshoGysMei As String, strHoshoGysMeiKana As String, strHoshoGysKeisho As String)
            Me.HoshoGysID = intHoshoGysID
            Me.HoshoGysMei = strHoshoGysMei
            Me.HoshoGysMeiKana = strHoshoGysMeiKana
            Me.HoshoGysKeisho = strHoshoGysKeisho
        End Sub

        ''' <summary>
        ''' Takes only three arguments, so HoshoGysKeisho is not touched: it keeps the value from
        ''' the constructor or an earlier assignment, or Nothing for a default-constructed value.
        ''' </summary>
        Public Overloads Sub SetHoshoGysList(intHoshoGysID As Integer, strHoshoGysMei As String, strHoshoGysMeiKana As String)
            Me.HoshoGysID = intHoshoGysID
            Me.HoshoGysMei = strHoshoGysMei
            Me.HoshoGysMeiKana = strHoshoGysMeiKana
        End Sub

    End Structure

    ''' <summary>
    ''' 振替先選択画面　検索用
    ''' </summary>
    ''' <remarks>2.38 ADD</remarks>
    Public Structure FurikaeList
        Dim FurikaeID As Integer              '振替先ID
        Dim FurikaeMei As String              '振替先名
        Dim FurikaeMeiKana As String              '振替先名　カナ
        ''' <summary>
        ''' A String stored as passed, with no format check.
        ''' </summary>
        Dim ITKS_CD As String

        ''' <summary>
        ''' Four arguments in field order, each stored unchanged.
        ''' </summary>
        Public Sub New(intFurikaeID As Integer, strFurikaeMei As String, strFurikaeMeiKana As String, strITKS_CD As String)
            Me.FurikaeID = intFurikaeID
            Me.FurikaeMei = strFurikaeMei
            Me.FurikaeMeiKana = strFurikaeMeiKana
            Me.ITKS_CD = strITKS_CD
        End Sub

        ''' <summary>
        ''' Refills all four fields in place, on this variable only.
        ''' </summary>
        Public Overloads Sub SetFurikaeList(intFurikaeID As Integer, strFurikaeMei As String, strFurikaeMeiKana As String, strITKS_CD As String)
            Me.FurikaeID = intFurikaeID
            Me.FurikaeMei = strFurikaeMei
            Me.FurikaeMeiKana = strFurikaeMeiKana
            Me.ITKS_CD = strITKS_CD
        End Sub
    End Structure

    ''' <summary>
    ''' 送金結果一覧表
    ''' </summary>
    ''' <remarks>2.45 ADD</remarks>
    Public Structure SokinResult
        ''' <summary>
        ''' Text, not a Date, so it is stored unparsed.
        ''' </summary>
        Dim sokinTaishoDate As String

        Dim ownerId As Integer

        ''' <summary>
        ''' Short fields hold at most 32767, so a larger value fails at the caller's conversion
        ''' before reaching this structure.
        ''' </summary>
        Dim sokinsakiKouzaSeq As Short

        ''' <summary>
        ''' Numeric, so the leading zeros of a textual code are not kept: "0005" is held as 5, and a
        ''' zero-padded form has to be rebuilt with a padding format when shown.
        ''' </summary>
        Dim bankCd As Short

        Dim bankMeiKana As String

        Dim branchCd As Short

        Dim branchMeiKana As String

        Dim yokinKind As Short

        ''' <summary>
        ''' Integer, so the same loss of leading zeros applies to an account number given as text.
        ''' </summary>
        Dim kouzaNo As Integer

        Dim rcvKouzaMeigiKana As String

        ''' <summary>
        ''' Integer amount in whole units only, up to 2,147,483,647.
        ''' </summary>
        Dim furikomiGaku As Integer

        Dim fileMei As String
        ''' <summary>
        ''' The parameters share the fields' names, and inside the body a bare name means the
        ''' parameter, so Me. is what directs each value to its field. Without it each line would
        ''' assign a parameter to itself and leave the field at its default. There is no Set method,
        ''' so a changed result means building a new instance.
        ''' </summary>
        Public Sub New(sokinTaishoDate As String, ownerId As Integer, sokinsakiKouzaSeq As Short, bankCd As Short, bankMeiKana As String, branchCd As Short,
                       branchMeiKana As String, yokinKind As Short, kouzaNo As Integer,
                       rcvKouzaMeigiKana As String, furikomiGaku As Integer, fileMei As String)
            Me.sokinTaishoDate = sokinTaishoDate
            Me.ownerId = ownerId
            Me.sokinsakiKouzaSeq = sokinsakiKouzaSeq
            Me.bankCd = bankCd
            Me.bankMeiKana = bankMeiKana
            Me.branchCd = branchCd
            Me.branchMeiKana = branchMeiKana
            Me.yokinKind = yokinKind
            Me.kouzaNo = kouzaNo
            Me.rcvKouzaMeigiKana = rcvKouzaMeigiKana
            Me.furikomiGaku = furikomiGaku
            Me.fileMei = fileMei
        End Sub
    End Structure


    ''' <summary>
    ''' レポート用パラメータ
    ''' </summary>
    Public Structure ReportParam
        Dim RepKbn As Integer
        Dim RepOutPutUnit As Integer
        Dim RowEmpty As Integer
        Dim RowHeader As Integer
        Dim RowStart As Integer
        ''' <summary>
        ''' Filled from the parameter intMaxLine, whose name differs from the field's.
        ''' </summary>
        Dim RowMaxLine As Integer
        Dim SakuseiMotoFunc As String
        ''' <summary>
        ''' ArrayList is a reference type, so the structure stores only a reference. Every copy of a
        ''' ReportParam shares the same list, and an item added through one copy is seen through
        ''' all; a Nothing argument is stored as is.
        ''' </summary>
        Dim IDList As ArrayList
        Dim Proc As Integer
        ''' <summary>
        ''' The month and date values are Strings stored without parsing; nothing here compares
        ''' Fmonth with Tmonth or Fdate with Tdate.
        ''' </summary>
        Dim Fmonth As String
        Dim Tmonth As String
        Dim Fdate As String
        Dim Tdate As String
        ''' <summary>
        ''' Thirteen positional arguments in the same order as the fields; the six leading Integers
        ''' can be swapped without a compile error.
        ''' </summary>
        Public Sub New(intRepKbn As Integer, intRepOutPutUnit As Integer, intRowEmpty As Integer, intRowHeader As Integer,
                      intRowStart As Integer, intMaxLine As Integer, strSakuseiMotoFunc As String, arrIDList As ArrayList, intProc As Integer,
                      strFmonth As String, strTmonth As String, strFdate As String, strTdate As String)

            Me.RepKbn = intRepKbn
            Me.RepOutPutUnit = intRepOutPutUnit
            Me.RowEmpty = intRowEmpty
            Me.RowHeader = intRowHeader
            Me.RowStart = intRowStart
            Me.RowMaxLine = intMaxLine
            Me.SakuseiMotoFunc = strSakuseiMotoFunc
            Me.IDList = arrIDList
            Me.Proc = intProc
            Me.Fmonth = strFmonth
            Me.Tmonth = strTmonth
            Me.Fdate = strFdate
            Me.Tdate = strTdate
        End Sub
        ''' <summary>
        ''' Same thirteen parameters as the constructor. Passing a different ArrayList replaces the
        ''' reference in this copy only, while copies taken before the call still point to the old
        ''' list.
        ''' </summary>
        Public Overloads Sub SetReportParam(intRepKbn As Integer, intRepOutPutUnit As Integer, intRowEmpty As Integer, intRowHeader As Integer,
                      intRowStart As Integer, intMaxLine As Integer, strSakuseiMotoFunc As String, arrIDList As ArrayList, intProc As Integer,
                      strFmonth As String, strTmonth As String, strFdate As String, strTdate As String)

            Me.RepKbn = intRepKbn
            Me.RepOutPutUnit = intRepOutPutUnit
            Me.RowEmpty = intRowEmpty
            Me.RowHeader = intRowHeader
            Me.RowStart = intRowStart
            Me.RowMaxLine = intMaxLine
            Me.SakuseiMotoFunc = strSakuseiMotoFunc
            Me.IDList = arrIDList
            Me.Proc = intProc
            Me.Fmonth = strFmonth
            Me.Tmonth = strTmonth
            Me.Fdate = strFdate
            Me.Tdate = strTdate
        End Sub
    End Structure

    ''' <summary>
    ''' 入金確定
    ''' </summary>
    Public Structure NyukinResult

        Dim retBool As Boolean
        ''' <summary>
        ''' Set together with retBool and retEtc; nothing here ties its value to whether retBool is
        ''' True.
        ''' </summary>
        Dim retNyukinid As Integer
        Dim retEtc As String

        ''' <summary>
        ''' The parameter intEtc is declared String despite its prefix and is stored into retEtc as
        ''' passed.
        ''' </summary>
        Public Sub New(blnBool As Boolean, intNyukinid As Integer, intEtc As String)
            Me.retBool = blnBool
            Me.retNyukinid = intNyukinid
            Me.retEtc = intEtc
        End Sub
        ''' <summary>
        ''' Overwrites all three fields in place, on this variable only; earlier copies keep their
        ''' values.
        ''' </summary>
        Public Overloads Sub SetNyukinResult(blnBool As Boolean, intNyukinid As Integer, intEtc As String)
            Me.retBool = blnBool
            Me.retNyukinid = intNyukinid
            Me.retEtc = intEtc
        End Sub
    End Structure


End Class
