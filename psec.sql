-- The tables of the time-keeping database that TrixZK and ZKInbio read and write, with the
-- columns they use. The build makes dist/psec.dat, an SQLite file, from this script.
CREATE TABLE funcionarios (
    id INTEGER PRIMARY KEY,
    n_identificador VARCHAR(20) NOT NULL,
    nome VARCHAR(50) NOT NULL,
    estado TINYINT NOT NULL DEFAULT 0,
    invisivel BOOLEAN NOT NULL DEFAULT 0
);
CREATE TABLE funcionarios_digitais (
    id INTEGER PRIMARY KEY AUTOINCREMENT,
    funcionario_id INTEGER REFERENCES funcionarios (id),
    tipo_biometria SMALLINT,
    dedo TINYINT NOT NULL,
    template BLOB,
    template_codigo VARCHAR(50),
    template_qualidade INTEGER,
    master BOOLEAN NOT NULL DEFAULT 0,
    inclusao_usu_id INTEGER,
    inclusao_data DATETIME,
    alteracao_usu_id INTEGER,
    alteracao_data DATETIME
);
CREATE TABLE configs (
    nome VARCHAR(50) PRIMARY KEY,
    valor VARCHAR(255)
);
CREATE TABLE usuarios (
    id INTEGER PRIMARY KEY,
    nome VARCHAR(50) NOT NULL
);
