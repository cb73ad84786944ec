-- 汉字词库：hzck 为原库，cxjg 为结果库（新库），列相同。CM 以明文写，生成时加密。
-- ID 记录号，PY 拼音，CM 词目，CY 释义，YY 英语，YM 音码，CX 词性，JG 结构，ZF 正反组，JB 级别(1-5)，LJ 例句
create table hzck (ID integer primary key, PY text not null, CM text not null, CY text, YY text, YM text, CX text, JG text, ZF text, JB integer, LJ text);
create table cxjg (ID integer primary key, PY text not null, CM text not null, CY text, YY text, YM text, CX text, JG text, ZF text, JB integer, LJ text);
insert into hzck values
(1,'yī xīn yī yì','一心一意','只有一个心眼儿，没有别的考虑。','heart and soul','yxyy','成语','并列','','3','他一心一意地工作。'),
(2,'sān xīn èr yì','三心二意','又想这样又想那样，犹豫不定。常指不安心，不专一。','in two minds','sxey','成语','并列','','3','做事不能三心二意。'),
(3,'gāo xìng','高兴','愉快而兴奋。','glad','gx','形容','偏正','hh','4','听说你要来，我很高兴。'),
(4,'bēi shāng','悲伤','伤心难过。','sad','bs','形容','并列','hh','2','他悲伤地低下了头。'),
(5,'chūn fēng dé yì','春风得意','形容考试及第后的兴奋心情，后用来形容职位升迁顺利。','be elated with success','cfdy','成语','主谓','','4','他春风得意，步步高升。');
