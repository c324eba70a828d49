-- The restaurant server's tables as the program reads and writes them, in their plainest form.
-- The stand-in SQL Server runs this on a new data file.
CREATE TABLE pda (id INTEGER PRIMARY KEY AUTOINCREMENT, tipopedido int, target int, numero_target int, lugar int, produtos nvarchar(255), quantidades nvarchar(255), posto int, pda int, tipopag int, vd int, comentarios nvarchar(255));
CREATE TABLE pda_mensagens (id INTEGER PRIMARY KEY AUTOINCREMENT, posto int, pda int, mensagem nvarchar(255));
CREATE TABLE mapamesas (numeroobjecto int, subcontas int, zona int, tipoobjecto int);
CREATE TABLE postoszonas (posto int, zona int);
CREATE TABLE cartoes (numero int, estado int, zona int);
CREATE TABLE familias (codigo int, descricao nvarchar(255), frontoffice int);
CREATE TABLE famzonas (familia int, zona int);
CREATE TABLE subfamilias (codigo int, descricao nvarchar(255), familia int);
CREATE TABLE grupos (codigo int, descricao nvarchar(50), comentauto int);
CREATE TABLE opcoes (codigo int, grupo int, descricao nvarchar(50));
CREATE TABLE produtos (codigo int NOT NULL, descricao nvarchar(255), descricaocurta nvarchar(255), familia int, subfam int, meiadose int, codigopp int, precovenda money, precomeia money, grupo int, cozinha int, retalho int);
CREATE TABLE complementares (prodorigem int NOT NULL, codigo int NOT NULL, preco money, obrigatorio int NOT NULL);
CREATE TABLE consumo (id INTEGER PRIMARY KEY AUTOINCREMENT, id2 int, mesa int, lugar int, qtd money, descricao nvarchar(255), valor money);
CREATE TABLE empregados (codigo int, nome nvarchar(255));
