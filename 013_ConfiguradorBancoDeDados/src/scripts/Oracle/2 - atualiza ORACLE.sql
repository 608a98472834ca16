-- Update script of the suite's database, for PostgreSQL.
-- Runs after the create script, and on any database it made, as often as wanted:
-- every statement here may run twice without harm (IF NOT EXISTS, CREATE OR REPLACE,
-- ON CONFLICT DO NOTHING). Batches end at lines holding only GO.
-- Columns added after a database was created go here as
-- "alter table x add column if not exists ...".

-- Stored procedures called by the ticket entry, payment, exit and number update.
create or replace procedure spo_ticket_entrada(
    vestado integer,
    ventrada_data_hora timestamp,
    ventrada_equip_id integer,
    ventrada_usuario_id integer,
    ventrada_confirmado boolean,
    vtipo_veiculo_id integer)
language sql as $$
    insert into tickets (estado, entrada_data_hora, entrada_equip_id, entrada_usuario_id, entrada_confirmado, tipo_veiculo_id)
    values (vestado, ventrada_data_hora, ventrada_equip_id, ventrada_usuario_id, ventrada_confirmado, vtipo_veiculo_id);
$$
GO
create or replace procedure spo_ticket_pagto(
    vid integer,
    vestado integer,
    vpagto_data_hora timestamp,
    vpagto_equip_id integer,
    vpagto_estacao_id integer,
    vpagto_usuario_id integer,
    vpagto_valor numeric,
    vpagto_tarifa_usada text,
    vconvenio_id integer,
    vconvenio_justificativa text,
    vtipo_pagamento numeric,
    vvalor_dinheiro numeric,
    vobs text,
    vcpf_cnpj_cliente text)
language sql as $$
    update tickets set
        estado = vestado,
        pagto_data_hora = vpagto_data_hora,
        pagto_equip_id = vpagto_equip_id,
        pagto_estacao_id = vpagto_estacao_id,
        pagto_usuario_id = vpagto_usuario_id,
        pagto_valor = vpagto_valor,
        pagto_tarifa_usada = vpagto_tarifa_usada,
        convenio_id = vconvenio_id,
        convenio_justificativa = vconvenio_justificativa,
        tipo_pagamento = vtipo_pagamento,
        valor_dinheiro = vvalor_dinheiro,
        obs = vobs,
        cpf_cnpj_cliente = vcpf_cnpj_cliente
    where id = vid;
$$
GO
create or replace procedure spo_ticket_saida(
    vid integer,
    vestado integer,
    vsaida_data_hora timestamp,
    vsaida_equip_id integer,
    vsaida_estacao_id integer,
    vsaida_usuario_id integer,
    vsaida_confirmado boolean)
language sql as $$
    update tickets set
        estado = vestado,
        saida_data_hora = vsaida_data_hora,
        saida_equip_id = vsaida_equip_id,
        saida_estacao_id = vsaida_estacao_id,
        saida_usuario_id = vsaida_usuario_id,
        saida_confirmado = vsaida_confirmado
    where id = vid;
$$
GO
create or replace procedure spo_ticket_at_nident(
    vid integer,
    vn_identificador text)
language sql as $$
    update tickets set n_identificador = vn_identificador where id = vid;
$$
GO
-- Given SQL of some reports and lists is written for SQL Server: "+" joins text, and
-- year(), month(), len() and "cast(... as nvarchar)" appear in it. These let it run here.
do $$
begin
    if not exists (select 1 from pg_type where typname = 'nvarchar') then
        create domain nvarchar as text;
    end if;
    if not exists (select 1 from pg_operator where oprname = '+'
                   and oprleft = 'text'::regtype and oprright = 'text'::regtype) then
        create operator + (leftarg = text, rightarg = text, function = textcat);
    end if;
end
$$
GO
create or replace function year(timestamp) returns integer
language sql immutable as $$ select extract(year from $1)::integer $$
GO
create or replace function month(timestamp) returns integer
language sql immutable as $$ select extract(month from $1)::integer $$
GO
create or replace function len(text) returns integer
language sql immutable as $$ select length(rtrim($1)) $$
GO
create or replace function ucase(text) returns text
language sql immutable as $$ select upper($1) $$
GO
create or replace function lcase(text) returns text
language sql immutable as $$ select lower($1) $$
GO
create or replace function day(timestamp) returns integer
language sql immutable as $$ select extract(day from $1)::integer $$
GO
create or replace function getdate() returns timestamp
language sql stable as $$ select localtimestamp $$
GO
insert into usuarios (id, nome, administrador) overriding system value
values (1, 'system', true)
on conflict (id) do nothing
GO
insert into usuarios (id, nome, senha_entrada, administrador) overriding system value
values (2, 'admin', 'admin', true)
on conflict (id) do nothing
GO
insert into horarios (id, nome) overriding system value values (1, 'Livre') on conflict (id) do nothing
GO
insert into niveis (id, descricao, usar_rota) overriding system value values (1, 'Livre', false) on conflict (id) do nothing
GO
insert into empresas (id, nome) overriding system value values (1, 'Empresa') on conflict (id) do nothing
GO
insert into registro_sistema_config (acessos, n_equipamentos, quantidade_pessoas)
select 0, 0, 0 where not exists (select 1 from registro_sistema_config)
GO
select setval(pg_get_serial_sequence('usuarios', 'id'), (select max(id) from usuarios));
select setval(pg_get_serial_sequence('horarios', 'id'), (select max(id) from horarios));
select setval(pg_get_serial_sequence('niveis', 'id'), (select max(id) from niveis));
select setval(pg_get_serial_sequence('empresas', 'id'), (select max(id) from empresas))
GO
-- A photo type: the people screen selects the first one (fotos_cadastro by ordem) when it opens.
insert into fotos_cadastro (id, descricao, ordem) overriding system value
select 1, 'Foto', 1 where not exists (select 1 from fotos_cadastro);
select setval(pg_get_serial_sequence('fotos_cadastro', 'id'), (select max(id) from fotos_cadastro))
GO
-- Finance columns (accounts, services, receivables, payables, bill layouts)
alter table contas_correntes
    add column if not exists agencia text,
    add column if not exists agencia_digito text,
    add column if not exists n_conta_corrente text,
    add column if not exists conta_corrente_digito text,
    add column if not exists data_abertura date,
    add column if not exists saldo_inicial numeric(15,2),
    add column if not exists cod_cedente text,
    add column if not exists cod_cedente_digito text,
    add column if not exists numero_convenio text,
    add column if not exists carteira text,
    add column if not exists variacao_carteira text,
    add column if not exists modalidade text,
    add column if not exists instrucoes text
GO
alter table servicos
    add column if not exists desconto numeric(15,2),
    add column if not exists geracao integer,
    add column if not exists intervalo integer,
    add column if not exists ignorar_dias text,
    add column if not exists ignorar_antes boolean default false,
    add column if not exists cobrar_multa_juros boolean default false,
    add column if not exists multa numeric(15,2),
    add column if not exists juros numeric(15,2),
    add column if not exists tolerancia_multa integer,
    add column if not exists instrutor_id integer,
    add column if not exists criacao_usu_id integer,
    add column if not exists criacao_data timestamp,
    add column if not exists alteracao_usu_id integer,
    add column if not exists alteracao_data timestamp
GO
alter table contas_receber
    add column if not exists quantidade numeric,
    add column if not exists valor_unitario numeric(15,2),
    add column if not exists alteracao_data timestamp
GO
alter table contas_receber alter column numero_recibo type integer using nullif(numero_recibo::text, '')::integer
GO
alter table contas_pagar add column if not exists alteracao_data timestamp
GO
alter table boletos_layouts alter column valor type text
GO
-- The online access decision compares the function code with a number (TestaHorario).
alter table equipamentos_funcoes alter column codigo type integer using nullif(codigo::text, '')::integer
GO
