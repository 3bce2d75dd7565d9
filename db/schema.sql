-- The database of the site: the tables and columns that its SQL names, and the reference rows it reads.
CREATE FUNCTION dbo.DiaSemana(integer) RETURNS varchar LANGUAGE sql IMMUTABLE AS
$$ SELECT (ARRAY['Domingo','Segunda-feira','Terça-feira','Quarta-feira','Quinta-feira','Sexta-feira','Sábado'])[$1] $$;

CREATE TABLE sisConfiguracaoGeral (Codigo integer PRIMARY KEY, NomeEmpresa varchar(100), ImprimirLogo integer,
    OcultarHorasWeb integer, OcultarSaldoWeb integer, DataProximaRefeicao timestamp,
    CodigosFaltaCompensacao varchar(100), PeriodicidadeCompensacao integer);
CREATE TABLE sisPermissoes (NumeroEmpregado integer, OpcaoMenu integer, Executar smallint DEFAULT 0, Ler smallint DEFAULT 0,
    Alterar smallint DEFAULT 0, Pessoal smallint DEFAULT 0, NotPessoal smallint DEFAULT 0, PRIMARY KEY (NumeroEmpregado, OpcaoMenu));
CREATE TABLE FixaOpcoesMenus (OpcaoMenu integer PRIMARY KEY, LinhasPagina integer);
CREATE TABLE OpcoesFiltros (Filtro integer PRIMARY KEY, OpcaoMenu integer, Descricao varchar(100));
-- A saved filter's fields, in the order of the filter boxes 1 to 6; TipoCampo D date, N number, T text.
CREATE TABLE OpcoesFiltrosCampos (Filtro integer, Ordem integer, Campo varchar(50), Operador varchar(10),
    TipoCampo char(1), Valor varchar(100), PRIMARY KEY (Filtro, Ordem));
CREATE TABLE OpcoesFiltrosLinhasValores (Filtro integer, NumeroEmpregado integer, LinhasPagina integer, PRIMARY KEY (Filtro, NumeroEmpregado));

CREATE TABLE CentroCusto (CentroCusto varchar(20) PRIMARY KEY, Descricao varchar(100));
CREATE TABLE Pessoal (NumeroEmpregado integer PRIMARY KEY, Nome varchar(100), CentroCusto varchar(20),
    Oficina varchar(50), DataAdmissao date);
CREATE TABLE PessoalCentrosCusto (NumeroEmpregado integer, CentroCusto varchar(20), PRIMARY KEY (NumeroEmpregado, CentroCusto));

-- TipoHora: 0 normal, 1 absence, 2 and 3 extra hours, 6 hour bank. Horas is a time of day.
CREATE TABLE HorasEmpregado (NumeroEmpregado integer, Data date, DataInicio timestamp, Horas time, TipoHora integer,
    JustificacaoExtra integer, CodigoExtra integer, CodigoFalta integer);
CREATE TABLE EspecialidadesEscaloes (Escalao integer PRIMARY KEY, ControloExtras integer, CodigoBancoHoras integer);
CREATE TABLE JustificacaoExtras (JustificacaoExtra integer PRIMARY KEY, Valor numeric);

CREATE TABLE FixaTipoRefeicao (TipoRefeicao integer PRIMARY KEY, Descricao varchar(50), Activo smallint, HoraInicio time, HoraFim time);
CREATE TABLE Refeicoes (Refeicao integer PRIMARY KEY, Abreviatura varchar(20), Descricao varchar(100), TipoRefeicao integer);
CREATE TABLE RefeicoesUtente (NumeroEmpregado integer, TipoRefeicao integer, Refeicao integer, Data date, DataHora timestamp,
    Efectuada boolean DEFAULT false, Anulada boolean DEFAULT false);
CREATE TABLE Cursos (Curso integer PRIMARY KEY);
CREATE TABLE CursosAccoes (Curso integer, Accao integer);
CREATE TABLE PessoalMelletia (NumeroEmpregado integer, Curso integer, Accao integer);

INSERT INTO sisConfiguracaoGeral (Codigo, ImprimirLogo, OcultarHorasWeb, OcultarSaldoWeb, PeriodicidadeCompensacao)
    VALUES (1, 0, 0, 0, 1);
INSERT INTO FixaTipoRefeicao VALUES (1, 'Pequeno Almoço', 1, '07:00', '10:00'), (2, 'Almoço', 1, '12:00', '15:00'),
    (3, 'Jantar', 1, '19:00', '22:00');
INSERT INTO FixaOpcoesMenus VALUES (412, 20);
