CREATE TABLE TB_Codeforweb (INO int PRIMARY KEY, CD_HTML ntext, HTML_MEMO ntext);
INSERT INTO TB_Codeforweb (INO, CD_HTML, HTML_MEMO) VALUES (1, '', ''), (5, '', ''), (10, '', '');
