' Holds comma-separated keyword lists that name the same idea in several spellings (full-width,
' half-width katakana and ASCII), plus a prefecture lookup table built from the PREF_ lists. The
' table gdicPrefecture is empty until gsubInitDic runs; FillingTag reads it to expand a user's
' prefecture into the names and regions it may appear under on a form. The two mobile lists are
' built from other lists on first read and cached in module fields.
Option Strict Off
Option Explicit On 

Module Dic
  ''' <summary>
  ''' Each constant is one string: commas separate the variants, and the list carries no spaces
  ''' between entries.
  ''' </summary>
  Public Const ADDRESS_WORDS_C As String = _
          "アドレス,ｱﾄﾞﾚｽ,addr"

  Public Const CONFIRM_WORDS_C As String = _
          "連絡先,もう,確認,再度,再び,再入力"

  Public Const MAIL_WORDS_C As String = _
          "メールアドレス,メ－ルアドレス,メイルアドレス," & _
          "ﾒｰﾙｱﾄﾞﾚｽ,ﾒ-ﾙｱﾄﾞﾚｽ,ﾒｲﾙｱﾄﾞﾚｽ,メール,メ－ル,メイル," & _
          "ﾒｰﾙ,ﾒ-ﾙ,ﾒｲﾙ,メルアド,ﾒﾙｱﾄﾞ,ｍａｉｌ,ＭＡＩＬ,mail,e-mail,email"

  Public Const PAGE_WORDS_C As String = _
          "ページ,ペ－ジ,ﾍﾟｰｼﾞ,ﾍﾟ-ｼﾞ"

  Public Const PASSWD_WORDS_C As String = _
          "暗証番号,パスワード,ﾊﾟｽﾜｰﾄﾞ"

  Public Const PC_WORDS_C As String = _
          "pc,ｐｃ"

  Public Const TEL_WORDS_C As String = _
          "電話,tel,ｔｅｌ"

  Public Const MOBILE_WORDS_C As String = "携帯電話,携帯,けーたい,ケータイ,ｹｰﾀｲ"
  ''' <summary>
  ''' Cache for MOBILE_MAIL_WORDS_C. An empty string means "not yet built", so if MultipleString
  ''' ever returns "" the property calls it again on every read.
  ''' </summary>
  Private mstrMobileMail As String = ""
  Public ReadOnly Property MOBILE_MAIL_WORDS_C() As String
    Get
      If mstrMobileMail = "" Then
        mstrMobileMail = MultipleString(MOBILE_WORDS_C, MAIL_WORDS_C)
      End If
      MOBILE_MAIL_WORDS_C = mstrMobileMail
    End Get
  End Property

  Private mstrMobileOK As String = ""
  ''' <summary>
  ''' Uses the same cache pattern, but combines MOBILE_WORDS_C with an inline list of "OK" variants
  ''' instead of a named constant.
  ''' </summary>
  Public ReadOnly Property MOBILE_OK_WORDS_C() As String
    Get
      If mstrMobileOK = "" Then
        mstrMobileOK = MultipleString _
            (MOBILE_WORDS_C, "ok,でもok,ｏｋ,でもｏｋ,ＯＫ,でもＯＫ,可,でも可,でもよい")
      End If
      MOBILE_OK_WORDS_C = mstrMobileOK
    End Get
  End Property

  Public Const JUUSHO_NAME_WORDS_C As String = _
       "juusho,juusyo,jusho,jusyo,jyusyo,jyusho,jyuusyo,jyuusho"
  ''' <summary>
  ''' The true and false marriage lists are kept apart so that one answer never appears in both.
  ''' </summary>
  Public Const MARRIAGE_TRUE_WORDS_C As String = _
                "既婚,している,有"
  Public Const MARRIAGE_FALSE_WORDS_C As String = _
                "未婚,独身,していない,無"

  Public Const MAIL_MAGAZINE_WORDS_C As String = _
         "メールマガジン,メルマガ,ﾒｰﾙﾏｶﾞｼﾞﾝ,ﾒﾙﾏｶﾞ,mail magazine"

  ''' <summary>
  ''' The first entry of each PREF_ list is the official prefecture name and becomes the dictionary
  ''' key. The entries after it are region names, which may repeat across prefectures, as 関東 does.
  ''' </summary>
  Public Const PREF_HOKKAIDO_WORDS As String = "北海道"
  Public Const PREF_AOMORI_WORDS As String = "青森県,東北"
  Public Const PREF_AKITA_WORDS As String = "秋田県,東北"
  Public Const PREF_IWATE_WORDS As String = "岩手県,東北"
  Public Const PREF_YAMAGATA_WORDS As String = "山形県,東北"
  Public Const PREF_MIYAGI_WORDS As String = "宮城県,東北"
  Public Const PREF_TOCHIGI_WORDS As String = "栃木県,関東"
  Public Const PREF_FUKUSHIMA_WORDS As String = "福島県,東北"
  Public Const PREF_YAMANASHI_WORDS As String = "山梨県,関東,甲信越,中部"
  Public Const PREF_GUNMA_WORDS As String = "群馬県,関東"
  Public Const PREF_IBARAGI_WORDS As String = "茨城県,関東"
  Public Const PREF_CHIBA_WORDS As String = "千葉県,関東"
  Public Const PREF_SAITAMA_WORDS As String = "埼玉県,関東"
  Public Const PREF_TOKYO_WORDS As String = "東京都,関東"
  Public Const PREF_KANAGAWA_WORDS As String = "神奈川県,関東"
  Public Const PREF_SHIZUOKA_WORDS As String = "静岡県,東海,中部"
  Public Const PREF_NAGANO_WORDS As String = "長野県,甲信越,信越,中部"
  Public Const PREF_AICHI_WORDS As String = "愛知県,東海,中部"
  Public Const PREF_GIFU_WORDS As String = "岐阜県,東海,中部"
  Public Const PREF_NIIGATA_WORDS As String = "新潟県,甲信越,信越,北陸,中部"
  Public Const PREF_TOYAMA_WORDS As String = "富山県,北陸,中部"
  Public Const PREF_ISHIKAWA_WORDS As String = "石川県,北陸,中部"
  Public Const PREF_FUKUI_WORDS As String = "福井県,北陸,中部"
  Public Const PREF_SHIGA_WORDS As String = "滋賀県,関西,近畿"
  Public Const PREF_KYOTO_WORDS As String = "京都府,関西,近畿"
  Public Const PREF_MIE_WORDS As String = "三重県,関西,東海,近畿"
  Public Const PREF_WAKAYAMA_WORDS As String = "和歌山県,関西,近畿"
  Public Const PREF_NARA_WORDS As String = "奈良県,関西,近畿"
  Public Const PREF_OOSAKA_WORDS As String = "大阪府,関西,近畿"
  Public Const PREF_HYOUGO_WORDS As String = "兵庫県,関西,近畿"
  Public Const PREF_TOTTORI_WORDS As String = "鳥取県,中国"
  Public Const PREF_SIMANE_WORDS As String = "島根県,中国"
  Public Const PREF_OKAYAMA_WORDS As String = "岡山県,中国"
  Public Const PREF_HIROSHIMA_WORDS As String = "広島県,中国"
  Public Const PREF_YAMAGUCHI_WORDS As String = "山口県,中国"
  Public Const PREF_KOUCHI_WORDS As String = "高知県,四国"
  Public Const PREF_TOKUSHIMA_WORDS As String = "徳島県,四国"
  Public Const PREF_KAGAWA_WORDS As String = "香川県,四国"
  Public Const PREF_EHIME_WORDS As String = "愛媛県,四国"
  Public Const PREF_FUKUOKA_WORDS As String = "福岡県,九州"
  Public Const PREF_SAGA_WORDS As String = "佐賀県,九州"
  Public Const PREF_NAGASAKI_WORDS As String = "長崎県,九州"
  Public Const PREF_KUMAMOTO_WORDS As String = "熊本県,九州"
  Public Const PREF_MIYAZAKI_WORDS As String = "宮崎県,九州"
  Public Const PREF_OOITA_WORDS As String = "大分県,九州"
  Public Const PREF_KAGOSHIMA_WORDS As String = "鹿児島県,九州"
  Public Const PREF_OKINAWA_WORDS As String = "沖縄県,九州"
  Public Const PREF_SONOTA_WORDS As String = "その他"

  ''' <summary>
  ''' JOB1_WORDS is the broad occupation list. The JOB1_ lists after it each group the synonyms of
  ''' one of its entries.
  ''' </summary>
  Public Const JOB1_WORDS As String = _
 "その他,会社員,会社役員,団体職員,団体役員,公務員,医師,弁護士,会計士,税理士,教師,医療,獣医,栄養士,コンサルタント,会社経営,自営,農業,林業,魚業,自由業,芸術,主婦,主夫,学生,派遣,アルバイト,パート,ボランティア,家事手伝い,無職"
  Public Const JOB1_SARALY_MAN_WORDS As String = "会社員,勤め人"
  Public Const JOB1_ARBEIT_WORDS As String = "アルバイト,アルバイター,フリーアルバイター,フリーター"
  Public Const JOB1_MEDICAL_WORDS As String = "医療,看護"
  Public Const JOB1_PUBLIC_SERVICE_WORDS As String = "公務員,官公庁"
  Public Const JOB1_TEACHER_WORDS As String = "教師,教育,教職"
  Public Const JOB1_TEMP_STAFF_WORDS As String = "派遣,契約,嘱託"
  Public Const JOB1__WORDS As String = ""

  Public Const JOB2_WORDS As String = "管理,研究職,技術職,営業職,事務職,生産職,販売職,金融業,経理,広告,サービス,デザイン,マスコミ,マーケティング"
  Public Const JOB2_RESEARCHER_WORDS As String = "研究職,開発"
  Public Const JOB2_ENGINEER_WORDS As String = "技術職,エンジニア・プログラマー,技能,設計,IT"
  Public Const JOB2_MARKEING_WORDS As String = "マーケティング,企画"
  Public Const JOB2_DESIGN_WORDS As String = "デザイン"
  Public Const JOB2__WORDS As String = ""

  ''' <summary>
  ''' Keyed by full prefecture name. Each value is a comma list of that prefecture's short name
  ''' (when one exists), full name and regions. It is filled only by gsubInitDic.
  ''' </summary>
  Public gdicPrefecture As New SortedList


  ''' <summary>
  ''' Turns one PREF_ list into a table entry. For example, "東京都,関東" gives key "東京都" and value
  ''' "東京,東京都,関東", so the short name comes first.
  ''' </summary>
  Private Sub msubAddToPrefectureDic(ByVal vstrPref As String)
    Dim strKey, strShortKey, strDicItem As String
    Dim strAry() As String

    strAry = vstrPref.Split(CType(",", Char))
    strKey = strAry(0)
    ' Only a final 都, 府 or 県 is removed, so "京都府" becomes "京都".
    strShortKey = System.Text.RegularExpressions.Regex.Replace(strKey, "[都府県]$", "")
    ' 北海道 and その他 have no trailing 都, 府 or 県. They are stored unchanged, so no name appears twice
    ' in their value.
    If strKey = strShortKey Then
      strDicItem = vstrPref
    Else
      strDicItem = strShortKey & "," & vstrPref
    End If
    ' SortedList.Add raises an exception when the key is already present, so each prefecture key
    ' can be added only once.
    gdicPrefecture.Add(strKey, strDicItem)
  End Sub

  ''' <summary>
  ''' The call order has no effect on lookups because SortedList orders entries by key. A PREF_
  ''' constant left out of this list never reaches the table.
  ''' </summary>
  Private Sub msubInitPrefectureDic()
    msubAddToPrefectureDic(PREF_HOKKAIDO_WORDS)
    msubAddToPrefectureDic(PREF_AOMORI_WORDS)
    msubAddToPrefectureDic(PREF_AKITA_WORDS)
    msubAddToPrefectureDic(PREF_IWATE_WORDS)
    msubAddToPrefectureDic(PREF_YAMAGATA_WORDS)
    msubAddToPrefectureDic(PREF_MIYAGI_WORDS)
    msubAddToPrefectureDic(PREF_TOCHIGI_WORDS)
    msubAddToPrefectureDic(PREF_FUKUSHIMA_WORDS)
    msubAddToPrefectureDic(PREF_YAMANASHI_WORDS)
    msubAddToPrefectureDic(PREF_GUNMA_WORDS)
    msubAddToPrefectureDic(PREF_IBARAGI_WORDS)
    msubAddToPrefectureDic(PREF_CHIBA_WORDS)
    msubAddToPrefectureDic(PREF_SAITAMA_WORDS)
    msubAddToPrefectureDic(PREF_TOKYO_WORDS)
    msubAddToPrefectureDic(PREF_KANAGAWA_WORDS)
    msubAddToPrefectureDic(PREF_SHIZUOKA_WORDS)
    msubAddToPrefectureDic(PREF_NAGANO_WORDS)
    msubAddToPrefectureDic(PREF_AICHI_WORDS)
    msubAddToPrefectureDic(PREF_GIFU_WORDS)
    msubAddToPrefectureDic(PREF_NIIGATA_WORDS)
    msubAddToPrefectureDic(PREF_TOYAMA_WORDS)
    msubAddToPrefectureDic(PREF_ISHIKAWA_WORDS)
    msubAddToPrefectureDic(PREF_FUKUI_WORDS)
    msubAddToPrefectureDic(PREF_SHIGA_WORDS)
    msubAddToPrefectureDic(PREF_KYOTO_WORDS)
    msubAddToPrefectureDic(PREF_MIE_WORDS)
    msubAddToPrefectureDic(PREF_WAKAYAMA_WORDS)
    msubAddToPrefectureDic(PREF_NARA_WORDS)
    msubAddToPrefectureDic(PREF_OOSAKA_WORDS)
    msubAddToPrefectureDic(PREF_HYOUGO_WORDS)
    msubAddToPrefectureDic(PREF_TOTTORI_WORDS)
    msubAddToPrefectureDic(PREF_SIMANE_WORDS)
    msubAddToPrefectureDic(PREF_OKAYAMA_WORDS)
    msubAddToPrefectureDic(PREF_HIROSHIMA_WORDS)
    msubAddToPrefectureDic(PREF_YAMAGUCHI_WORDS)
    msubAddToPrefectureDic(PREF_KOUCHI_WORDS)
    msubAddToPrefectureDic(PREF_TOKUSHIMA_WORDS)
    msubAddToPrefectureDic(PREF_KAGAWA_WORDS)
    msubAddToPrefectureDic(PREF_EHIME_WORDS)
    msubAddToPrefectureDic(PREF_FUKUOKA_WORDS)
    msubAddToPrefectureDic(PREF_SAGA_WORDS)
    msubAddToPrefectureDic(PREF_NAGASAKI_WORDS)
    msubAddToPrefectureDic(PREF_KUMAMOTO_WORDS)
    msubAddToPrefectureDic(PREF_MIYAZAKI_WORDS)
    msubAddToPrefectureDic(PREF_OOITA_WORDS)
    msubAddToPrefectureDic(PREF_KAGOSHIMA_WORDS)
    msubAddToPrefectureDic(PREF_OKINAWA_WORDS)
    msubAddToPrefectureDic(PREF_SONOTA_WORDS)
  End Sub

  ''' <summary>
  ''' Must run before any PREF lookup. A second call would raise an exception on the first Add,
  ''' because every key already exists.
  ''' </summary>
  Sub gsubInitDic()
    msubInitPrefectureDic()
  End Sub
End Module
