-- recdn2kh.mdb in its plainest form: the tables and saved queries that RECDN2KH reads without creating them, and the
-- Setting rows that the menu reads. The Jet stand-in (stubs/Jet) runs this script, with SQLite, when it has to create
-- the database; the column types are Jet's names (TEXT, LONG, SHORT, DOUBLE, DATETIME), which it maps back to them.

CREATE TABLE [Setting] ([NAME] TEXT(50), [Value] LONG, [keyvalue] LONG);
INSERT INTO [Setting] ([NAME], [Value]) VALUES ('ReplaceHaisiByoumei', 0);
INSERT INTO [Setting] ([NAME], [Value]) VALUES ('ReceDn_Output1Disk', 0);
INSERT INTO [Setting] ([NAME], [Value]) VALUES ('UseResednViewer', 0);

CREATE TABLE [strSettings2] ([Name] TEXT(50), [KeyValue] TEXT(200));

CREATE TABLE [SIMONTHandSEMONTH] ([計算年月] TEXT(50), [請求年月] TEXT(50), [バッチ番号] TEXT(50),
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT);
CREATE VIEW [QrySIMONTHandSEMONTH] AS SELECT [計算年月], [請求年月], [バッチ番号] FROM [SIMONTHandSEMONTH];

CREATE TABLE [BATCHNUM] ([pidnum] LONG, [pname] TEXT(255), [BATCH_NO] TEXT(50), [title] TEXT(255));
CREATE VIEW [BNO_List] AS SELECT DISTINCT [BATCH_NO], [title] FROM [BATCHNUM];

CREATE TABLE [ErLogTbl_makeFD2] ([rule_no] INTEGER, [内容1] TEXT, [内容2] TEXT, [内容3] TEXT, [addtime] CHAR(50));

CREATE TABLE [ch_ErrorLogTbl] ([用紙種別] TEXT(50), [カウンタ] LONG, [患者番号] TEXT(50), [患者氏名] TEXT(50),
    [レコード識別情報] TEXT(50), [項目番号] TEXT(50), [rule_no] LONG, [請求年月] TEXT(50), [診療年月] TEXT(50),
    [提出先] TEXT(50), [エラー原因] TEXT);

CREATE TABLE [ch_receUKE_rule] ([rule_no] LONG, [レコード識別情報] TEXT(50), [項目番号] TEXT(50), [チェックルール] TEXT,
    [ユーザー対処方法] TEXT, [重要度] TEXT(50), [重要度フラグ] SHORT, [処理レベル] TEXT(50), [CHECK_TIMING] TEXT(50),
    [チェックコード作成済み] DATETIME, [チェックコード作成状態] TEXT(50), [バイトテスト状況] DATETIME, [ドレミテスト状況] DATETIME);

CREATE TABLE [FDContents] ([ボリューム通し番号] LONG, [レセプト通し番号] LONG, [医療機関コード] TEXT(255), [医療機関名称] TEXT(255),
    [請求年月] TEXT(255), [患者番号] TEXT(255), [診療年月] TEXT(255), [県番号] TEXT(255), [提出先] TEXT(255), [用紙種別] TEXT(255),
    [患者氏名] TEXT(255), [患者性別] TEXT(255), [患者生年月日] TEXT(255), [特記事項] TEXT(255), [主保険保険者番号] TEXT(255),
    [主保険法別番号] TEXT(255), [主保険被保険者番号] TEXT(255), [給付割合] TEXT(255), [老人保険負担者番号] TEXT(255),
    [老人保険法別番号] TEXT(255), [老人保険受給者番号] TEXT(255), [公費1保険者番号] TEXT(255), [公費1法別番号] TEXT(255),
    [公費1被保険者番号] TEXT(255), [公費2保険者番号] TEXT(255), [公費2法別番号] TEXT(255), [公費2被保険者番号] TEXT(255),
    [主保険診療実日数fromHO] TEXT(255), [主保険診療実日数fromRO] TEXT(255), [公費1診療実日数] TEXT(255), [公費2診療実日数] TEXT(255),
    [主保険分請求点fromHO] TEXT(255), [主保険分請求点fromRO] TEXT(255), [公費1分請求点] TEXT(255), [公費2分請求点] TEXT(255),
    [総請求点] TEXT(255), [一部負担金fromHO_12] TEXT(255), [一部負担金fromHO_13] TEXT(255), [一部負担金fromHO_14] TEXT(255),
    [一部負担金fromHO_15] TEXT(255), [一部負担金fromRO_12] TEXT(255), [一部負担金fromRO_13] TEXT(255), [一部負担金fromRO_14] TEXT(255),
    [公費1分一部負担金KO_7] TEXT(255), [公費1分一部負担金KO_8] TEXT(255), [公費1分一部負担金KO_9] TEXT(255),
    [公費2分一部負担金KO_7] TEXT(255), [公費2分一部負担金KO_8] TEXT(255), [公費2分一部負担金KO_9] TEXT(255),
    [主保険分食事療養日数fromHO] TEXT(255), [主保険分食事療養日数fromRO] TEXT(255), [公費1分食事療養日数] TEXT(255),
    [公費2分食事療養日数] TEXT(255), [主保険分食事療養請求円fromHO] TEXT(255), [主保険分食事療養請求円fromRO] TEXT(255),
    [公費1分食事療養請求円] TEXT(255), [公費2分食事療養請求円] TEXT(255), [職務上の事由] TEXT(255),
    [食事療養標準負担額負担区分1] TEXT(255), [食事療養標準負担額1] TEXT(255), [食事療養標準負担額日数1] TEXT(255),
    [食事療養標準負担額負担区分2] TEXT(255), [食事療養標準負担額2] TEXT(255), [食事療養標準負担額日数2] TEXT(255),
    [食事療養標準負担額負担区分3] TEXT(255), [食事療養標準負担額3] TEXT(255), [食事療養標準負担額日数3] TEXT(255),
    [外在入フラグ] LONG);
CREATE VIEW [QryForDumpRpt_meisai] AS SELECT * FROM [FDContents];

CREATE TABLE [tblExceptionalUnit] ([電算化コード] LONG, [ID3] LONG, [NCODE] LONG, [医薬品名称] TEXT(255), [FROM] LONG, [TO] LONG,
    [換算率] DOUBLE);

CREATE TABLE [Hb] ([フィールド3] TEXT(255), [フィールド24] TEXT(255));

CREATE TABLE [Henrei] ([FLAG] TEXT(255), [PNAME] TEXT(255), [PIDNUM] TEXT(255), [HRMONTH] TEXT(255), [SIMONTH] TEXT(255),
    [HOKENSHA] TEXT(255), [HREASON] TEXT);

CREATE TABLE [kenshin_ErrorLogTbl] ([ID] INTEGER PRIMARY KEY AUTOINCREMENT, [保険者番号] TEXT(50), [請求年月] TEXT(50),
    [診療年月] TEXT(50), [患者番号] TEXT(50), [患者氏名] TEXT(255), [rule_no] LONG, [エラー内容] TEXT, [ユーザー対処方法] TEXT,
    [提出先番号] TEXT(50));

CREATE TABLE [VersionTable] ([recDN**h_update] TEXT(255), [recDN**h_version] TEXT(255), [recDN**h_updater] TEXT(255),
    [recDN**h_update_point] TEXT, [DSPimport_update] TEXT(255), [DSPimport_get] TEXT(255), [DSPimport_updater] TEXT(255),
    [DYPimport_update] TEXT(255), [DYPimport_get] TEXT(255), [DYPimport_updater] TEXT(255), [S_import_update] TEXT(255),
    [S_import_get] TEXT(255), [S_import_updater] TEXT(255));

CREATE TABLE [InterpretFieldMeaning] ([診療識別] TEXT(50), [レコード識別情報] TEXT(50), [フィールド番号] LONG, [説明] TEXT(255),
    [単位文字列] TEXT(50));

CREATE TABLE [XMLhc08tab] ([項目コード１５桁] TEXT(255), [XML用項目コード17桁] TEXT(255), [ＸＭＬ表示名] TEXT(255),
    [XMLデータ型] TEXT(255), [UCUM単位コード] TEXT(255), [最大バイト長またはフォーマット] TEXT(255), [XML検査方法コード] TEXT(255),
    [observation要素] LONG, [一連検査グループ識別] TEXT(255), [一連検査グループ関係コード] TEXT(255), [条件コード１※] TEXT(255),
    [author要素] LONG, [author要素で表現される項目番号] TEXT(255), [備考(厚労省手引き版）] TEXT, [id3ncode] TEXT(255),
    [区分名称] TEXT(255), [厚労省項目名20071017版] TEXT(255));

CREATE TABLE [XMLhg08tab] ([XML用項目コード] TEXT(255), [XMLデータ型] TEXT(255), [XML単位] TEXT(255), [コード表OID] TEXT(255));

CREATE TABLE [XMLCodeValue] ([XML用項目コード] TEXT(255), [code] TEXT(255), [text] TEXT(255));

CREATE TABLE [ITEMBasicInfo] ([id3ncode] TEXT(255), [入力範囲上限] DOUBLE, [入力範囲下限] DOUBLE);
