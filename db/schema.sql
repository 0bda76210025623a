-- MT2323 商品仕入推移表：スキーマと起動に必要な行（デモデータなし）

CREATE TABLE msgmf (            -- メッセージ
    msg_no  integer PRIMARY KEY,
    msg     varchar(100) NOT NULL
);

CREATE TABLE snamemf (          -- その他名
    kaisya  integer NOT NULL,
    main    integer NOT NULL,
    sub     bigint  NOT NULL,
    name    varchar(40) NOT NULL DEFAULT '',
    value1  numeric NOT NULL DEFAULT 0,
    PRIMARY KEY (kaisya, main, sub)
);

CREATE TABLE systmmf (          -- システム（期首月・締日）
    kaisya  integer PRIMARY KEY,
    hajime  integer NOT NULL,
    sime    integer NOT NULL
);

CREATE TABLE tenpomf (          -- 店舗
    kaisya  integer NOT NULL,
    cd      integer NOT NULL,
    name    varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, cd)
);

CREATE TABLE bunrimf (          -- 分類（grup：大分類）
    kaisya  integer NOT NULL,
    cd      integer NOT NULL,
    grup    integer NOT NULL DEFAULT 0,
    name    varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, cd)
);

CREATE TABLE bumonmf (          -- 部門（grup：分類）
    kaisya  integer NOT NULL,
    cd      integer NOT NULL,
    grup    integer NOT NULL DEFAULT 0,
    name    varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, cd)
);

CREATE TABLE makermf (          -- メーカー
    kaisya  integer NOT NULL,
    cd      integer NOT NULL,
    name    varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, cd)
);

CREATE TABLE classmf (          -- クラス
    kaisya  integer NOT NULL,
    cd      integer NOT NULL,
    name    varchar(40) NOT NULL,
    PRIMARY KEY (kaisya, cd)
);

CREATE TABLE syohnmf (          -- 商品（tenpo 0：全店共通）
    kaisya   integer NOT NULL,
    tenpo    integer NOT NULL,
    cd       bigint  NOT NULL,
    name     varchar(40) NOT NULL,
    maker    integer NOT NULL DEFAULT 0,
    hinban   varchar(20) NOT NULL DEFAULT '',
    colono   integer NOT NULL DEFAULT 0,
    color_nm varchar(20) NOT NULL DEFAULT '',
    sizeno   integer NOT NULL DEFAULT 0,
    size_nm  varchar(20) NOT NULL DEFAULT '',
    PRIMARY KEY (kaisya, tenpo, cd)
);

CREATE TABLE urtzm (            -- 日別商品移動（hiduke：yyyyMMdd）
    tenpo    integer NOT NULL,
    hiduke   integer NOT NULL,
    dbnri    integer NOT NULL DEFAULT 0,
    bunri    integer NOT NULL DEFAULT 0,
    bumon    integer NOT NULL DEFAULT 0,
    siire    integer NOT NULL DEFAULT 0,
    maker    integer NOT NULL DEFAULT 0,
    class    integer NOT NULL DEFAULT 0,
    syohn    bigint  NOT NULL,
    tanto    integer NOT NULL DEFAULT 0,
    tokui    bigint  NOT NULL DEFAULT 0,
    report   integer NOT NULL DEFAULT 0,
    regi     integer NOT NULL DEFAULT 0,
    itaku    integer NOT NULL DEFAULT 0,
    sir_kosu numeric NOT NULL DEFAULT 0,
    sir_dkei numeric NOT NULL DEFAULT 0
);
CREATE INDEX urtzm_idx_1 ON urtzm (tenpo, hiduke);

INSERT INTO msgmf (msg_no, msg) VALUES
    (15, '対象データがありません。'),
    (17, '設定してください。'),
    (20, 'ＣＳＶ書出しができませんでした。'),
    (21, '処理が中断しました。'),
    (22, 'CSVファイルが見付けません。'),
    (23, 'PDFファイルが見付けません。'),
    (24, 'プリンター起動中...'),
    (25, 'プリンター終了'),
    (26, 'ＣＳＶデータを書出し中...'),
    (27, 'ＣＳＶ書き込み終了'),
    (28, 'プリンター起動中...'),
    (29, 'ＰＤＦ書出完了'),
    (37, '処理中です。しばらくお待ちください。'),
    (90, '一覧で使用するXmlファイルがありません。');

-- 初期設定ファイルの会社（Xml会社 = 1）、期首4月、月末締め
INSERT INTO systmmf (kaisya, hajime, sime) VALUES (1, 4, 0);
