-- Hotel: hóspedes, situação dos quartos, hospedagem (check-in, hóspedes, consumo, check-out)
-- e o resumo da conta.

-- Resumo da conta: diárias por noite (datas de entrada e de saída/hoje, mínimo 1), consumo
-- sem os itens estornados, recebido no caixa com origem GH_HOSPEDAGEM (estornos somam o contrário).
CREATE OR REPLACE FUNCTION GH_FN_ResumoHospedagem(VR_ID_Hospedagem integer)
RETURNS TABLE (QT_Diarias integer, VL_Diaria numeric(12,2), VL_Diarias numeric(12,2), VL_Consumo numeric(12,2),
               VL_Total numeric(12,2), VL_Recebido numeric(12,2), VL_Saldo numeric(12,2))
LANGUAGE sql STABLE AS $$
    SELECT R.QT, R.VD, (R.QT * R.VD)::numeric(12,2), R.CO::numeric(12,2), (R.QT * R.VD + R.CO)::numeric(12,2),
           R.RE::numeric(12,2), (R.QT * R.VD + R.CO - R.RE)::numeric(12,2)
      FROM (SELECT GREATEST(1, COALESCE(H.DT_Saida, localtimestamp)::date - H.DT_Entrada::date) AS QT,
                   H.VL_Diaria AS VD,
                   (SELECT COALESCE(SUM(I.VL_Total), 0) FROM GH_HospedagemItem I
                     WHERE I.ID_Hospedagem = H.ID_Hospedagem AND I.IN_Estornado = 0) AS CO,
                   (SELECT COALESCE(SUM(M.VL_Mov), 0) FROM GC_PDVCaixaMov M
                     WHERE M.DS_Origem = 'GH_HOSPEDAGEM' AND M.ID_Origem = H.ID_Hospedagem) AS RE
              FROM GH_Hospedagem H WHERE H.ID_Hospedagem = VR_ID_Hospedagem) R
$$;


-- Inclui (ID nulo), altera ou exclui (VR_IN_Excluir = 1, só com o ID) um hóspede.
CREATE OR REPLACE FUNCTION PGH_Hospede(
    INOUT VR_ID_Hospede integer,
    VR_NM_Hospede text, VR_NR_CPF text, VR_NR_Documento text, VR_DT_Nascimento date,
    VR_NR_Telefone text, VR_ID_Cliente integer, VR_ID_Usuario integer, VR_IN_Excluir smallint,
    VR_DS_Nacionalidade text, VR_DS_Email text, VR_IN_Inativo smallint,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE
    vNome text := NULLIF(trim(VR_NM_Hospede), '');
    vCPF  text := NULLIF(replace(replace(trim(VR_NR_CPF), '.', ''), '-', ''), '');
    vDoc  text := NULLIF(trim(VR_NR_Documento), '');
BEGIN
    IF VR_ID_Hospede IS NOT NULL AND NOT EXISTS (SELECT 1 FROM GH_Hospede WHERE ID_Hospede = VR_ID_Hospede) THEN
        VR_DS_RETORNO := 'ERRO: HÓSPEDE NÃO ENCONTRADO...'; RETURN;
    END IF;

    IF COALESCE(VR_IN_Excluir, 0) = 1 THEN
        IF VR_ID_Hospede IS NULL THEN
            VR_DS_RETORNO := 'ERRO: ESCOLHA O HÓSPEDE A EXCLUIR...'; RETURN;
        END IF;
        IF EXISTS (SELECT 1 FROM GH_HospedagemHospede WHERE ID_Hospede = VR_ID_Hospede) THEN
            VR_DS_RETORNO := 'ERRO: HÓSPEDE COM HOSPEDAGENS NÃO PODE SER EXCLUÍDO. MARQUE COMO INATIVO...'; RETURN;
        END IF;
        DELETE FROM GH_Hospede WHERE ID_Hospede = VR_ID_Hospede;
        VR_DS_RETORNO := 'HÓSPEDE EXCLUÍDO...'; RETURN;
    END IF;

    IF vNome IS NULL THEN
        VR_DS_RETORNO := 'ERRO: INFORME O NOME DO HÓSPEDE...'; RETURN;
    END IF;
    IF vCPF IS NULL AND vDoc IS NULL THEN
        VR_DS_RETORNO := 'ERRO: INFORME O CPF OU O RG/PASSAPORTE...'; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM GH_Hospede WHERE NR_CPF = vCPF AND ID_Hospede IS DISTINCT FROM VR_ID_Hospede) THEN
        VR_DS_RETORNO := 'ERRO: CPF JÁ CADASTRADO EM OUTRO HÓSPEDE...'; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM GH_Hospede WHERE NR_Documento = vDoc AND ID_Hospede IS DISTINCT FROM VR_ID_Hospede) THEN
        VR_DS_RETORNO := 'ERRO: DOCUMENTO JÁ CADASTRADO EM OUTRO HÓSPEDE...'; RETURN;
    END IF;
    VR_ID_Cliente := NULLIF(VR_ID_Cliente, 0);
    IF VR_ID_Cliente IS NOT NULL AND NOT EXISTS (SELECT 1 FROM GC_Clientes WHERE ID_Cliente = VR_ID_Cliente) THEN
        VR_DS_RETORNO := 'ERRO: EMPRESA CONVENIADA NÃO ENCONTRADA...'; RETURN;
    END IF;
    -- DateTime.MinValue (0001-01-01) é "sem data"
    IF VR_DT_Nascimento <= DATE '0001-01-01' THEN VR_DT_Nascimento := NULL; END IF;

    IF VR_ID_Hospede IS NULL THEN
        INSERT INTO GH_Hospede (NM_Hospede, NR_CPF, NR_Documento, DT_Nascimento, NR_Telefone, ID_Cliente,
                                DS_Nacionalidade, DS_Email, IN_Inativo)
        VALUES (vNome, vCPF, vDoc, VR_DT_Nascimento, NULLIF(trim(VR_NR_Telefone), ''), VR_ID_Cliente,
                NULLIF(trim(VR_DS_Nacionalidade), ''), NULLIF(trim(VR_DS_Email), ''), COALESCE(VR_IN_Inativo, 0))
        RETURNING ID_Hospede INTO VR_ID_Hospede;
    ELSE
        UPDATE GH_Hospede
           SET NM_Hospede = vNome, NR_CPF = vCPF, NR_Documento = vDoc, DT_Nascimento = VR_DT_Nascimento,
               NR_Telefone = NULLIF(trim(VR_NR_Telefone), ''), ID_Cliente = VR_ID_Cliente,
               DS_Nacionalidade = NULLIF(trim(VR_DS_Nacionalidade), ''), DS_Email = NULLIF(trim(VR_DS_Email), ''),
               IN_Inativo = COALESCE(VR_IN_Inativo, 0)
         WHERE ID_Hospede = VR_ID_Hospede;
    END IF;
    VR_DS_RETORNO := 'HÓSPEDE GRAVADO...';
END $$;


-- Limpeza e manutenção, cada ação só das situações em que o quadro a oferece.
CREATE OR REPLACE FUNCTION PGH_QuartoSituacao(
    VR_ID_Quarto integer, VR_DS_Acao text,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vSit text; vDe text[]; vPara text;
BEGIN
    CASE upper(trim(COALESCE(VR_DS_Acao, '')))
        WHEN 'CONCLUIR_LIMPEZA'    THEN vDe := '{LIMPEZA}';        vPara := 'LIVRE';
        WHEN 'ENVIAR_MANUTENCAO'   THEN vDe := '{LIVRE,LIMPEZA}';  vPara := 'MANUTENCAO';
        WHEN 'CONCLUIR_MANUTENCAO' THEN vDe := '{MANUTENCAO}';     vPara := 'LIVRE';
        ELSE VR_DS_RETORNO := 'ERRO: AÇÃO INVÁLIDA (' || COALESCE(VR_DS_Acao, '') || ')...'; RETURN;
    END CASE;
    SELECT DS_Situacao INTO vSit FROM GH_Quarto WHERE ID_Quarto = VR_ID_Quarto FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: QUARTO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF NOT vSit = ANY (vDe) THEN
        VR_DS_RETORNO := 'ERRO: AÇÃO NÃO PERMITIDA COM O QUARTO EM ' || vSit || '...'; RETURN;
    END IF;
    UPDATE GH_Quarto SET DS_Situacao = vPara WHERE ID_Quarto = VR_ID_Quarto;
    VR_DS_RETORNO := 'QUARTO ' || CASE vPara WHEN 'LIVRE' THEN 'LIBERADO...' ELSE 'EM MANUTENÇÃO...' END;
END $$;


-- Um quarto livre passa a ocupado por uma hospedagem ATIVA nova.
CREATE OR REPLACE FUNCTION PGH_Checkin(
    VR_ID_Quarto integer, VR_VL_Diaria numeric, VR_ID_Cliente integer, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text, OUT VR_ID_Hospedagem integer)
LANGUAGE plpgsql AS $$
DECLARE q GH_Quarto%ROWTYPE;
BEGIN
    SELECT * INTO q FROM GH_Quarto WHERE ID_Quarto = VR_ID_Quarto AND IN_Inativo = 0 FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: QUARTO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF q.DS_Situacao <> 'LIVRE' OR EXISTS (SELECT 1 FROM GH_Hospedagem
                                            WHERE ID_Quarto = VR_ID_Quarto AND DS_Situacao = 'ATIVA') THEN
        VR_DS_RETORNO := 'ERRO: O QUARTO ' || q.NR_Quarto || ' NÃO ESTÁ LIVRE...'; RETURN;
    END IF;
    VR_VL_Diaria := COALESCE(VR_VL_Diaria, q.VL_Diaria);
    IF VR_VL_Diaria < 0 THEN
        VR_DS_RETORNO := 'ERRO: VALOR DA DIÁRIA INVÁLIDO...'; RETURN;
    END IF;
    VR_ID_Cliente := NULLIF(VR_ID_Cliente, 0);
    IF VR_ID_Cliente IS NOT NULL AND NOT EXISTS (SELECT 1 FROM GC_Clientes WHERE ID_Cliente = VR_ID_Cliente) THEN
        VR_DS_RETORNO := 'ERRO: SELECIONE A EMPRESA DO CONVÊNIO...'; RETURN;
    END IF;

    INSERT INTO GH_Hospedagem (ID_Quarto, DT_Entrada, DS_Situacao, VL_Diaria, ID_Cliente)
    VALUES (VR_ID_Quarto, now(), 'ATIVA', VR_VL_Diaria, VR_ID_Cliente)
    RETURNING ID_Hospedagem INTO VR_ID_Hospedagem;
    UPDATE GH_Quarto SET DS_Situacao = 'OCUPADO' WHERE ID_Quarto = VR_ID_Quarto;
    VR_DS_RETORNO := 'CHECK-IN DO QUARTO ' || q.NR_Quarto || ' INICIADO...';
END $$;


-- Inclui ou retira um hóspede da hospedagem. O primeiro é o responsável; retirado o
-- responsável, a responsabilidade passa a outro.
CREATE OR REPLACE FUNCTION PGH_HospedagemHospede(
    VR_ID_Hospedagem integer, VR_ID_Hospede integer, VR_IN_Responsavel smallint, VR_IN_Remover smallint,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vResp smallint; vCap integer;
BEGIN
    SELECT Q.QT_Capacidade INTO vCap
      FROM GH_Hospedagem H INNER JOIN GH_Quarto Q ON Q.ID_Quarto = H.ID_Quarto
     WHERE H.ID_Hospedagem = VR_ID_Hospedagem AND H.DS_Situacao = 'ATIVA'
       FOR UPDATE OF H;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: HOSPEDAGEM NÃO ENCONTRADA OU JÁ ENCERRADA...'; RETURN;
    END IF;

    IF COALESCE(VR_IN_Remover, 0) = 1 THEN
        SELECT IN_Responsavel INTO vResp FROM GH_HospedagemHospede
         WHERE ID_Hospedagem = VR_ID_Hospedagem AND ID_Hospede = VR_ID_Hospede;
        IF NOT FOUND THEN
            VR_DS_RETORNO := 'ERRO: HÓSPEDE NÃO ESTÁ NESTA HOSPEDAGEM...'; RETURN;
        END IF;
        IF (SELECT count(*) FROM GH_HospedagemHospede WHERE ID_Hospedagem = VR_ID_Hospedagem) <= 1 THEN
            VR_DS_RETORNO := 'ERRO: A HOSPEDAGEM PRECISA DE PELO MENOS UM HÓSPEDE...'; RETURN;
        END IF;
        DELETE FROM GH_HospedagemHospede WHERE ID_Hospedagem = VR_ID_Hospedagem AND ID_Hospede = VR_ID_Hospede;
        IF vResp = 1 THEN
            UPDATE GH_HospedagemHospede SET IN_Responsavel = 1
             WHERE ID_Hospedagem = VR_ID_Hospedagem
               AND ID_Hospede = (SELECT HH.ID_Hospede FROM GH_HospedagemHospede HH
                                   INNER JOIN GH_Hospede G ON G.ID_Hospede = HH.ID_Hospede
                                  WHERE HH.ID_Hospedagem = VR_ID_Hospedagem
                                  ORDER BY G.NM_Hospede, HH.ID_Hospede LIMIT 1);
        END IF;
        VR_DS_RETORNO := 'HÓSPEDE RETIRADO...'; RETURN;
    END IF;

    IF NOT EXISTS (SELECT 1 FROM GH_Hospede WHERE ID_Hospede = VR_ID_Hospede AND IN_Inativo = 0) THEN
        VR_DS_RETORNO := 'ERRO: HÓSPEDE NÃO ENCONTRADO OU INATIVO...'; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM GH_HospedagemHospede WHERE ID_Hospedagem = VR_ID_Hospedagem AND ID_Hospede = VR_ID_Hospede) THEN
        VR_DS_RETORNO := 'ERRO: HÓSPEDE JÁ ESTÁ NESTA HOSPEDAGEM...'; RETURN;
    END IF;
    IF (SELECT count(*) FROM GH_HospedagemHospede WHERE ID_Hospedagem = VR_ID_Hospedagem) >= vCap THEN
        VR_DS_RETORNO := 'ERRO: LIMITE DE HÓSPEDES DO QUARTO (' || vCap || ')...'; RETURN;
    END IF;

    vResp := CASE WHEN COALESCE(VR_IN_Responsavel, 0) = 1
                    OR NOT EXISTS (SELECT 1 FROM GH_HospedagemHospede
                                    WHERE ID_Hospedagem = VR_ID_Hospedagem AND IN_Responsavel = 1)
                  THEN 1 ELSE 0 END;
    IF vResp = 1 THEN
        UPDATE GH_HospedagemHospede SET IN_Responsavel = 0 WHERE ID_Hospedagem = VR_ID_Hospedagem;
    END IF;
    INSERT INTO GH_HospedagemHospede (ID_Hospedagem, ID_Hospede, IN_Responsavel)
    VALUES (VR_ID_Hospedagem, VR_ID_Hospede, vResp);
    VR_DS_RETORNO := 'HÓSPEDE INCLUÍDO...';
END $$;


-- Último passo do check-in: ao menos um hóspede e um (só um) responsável.
CREATE OR REPLACE FUNCTION PGH_HospedagemConferir(
    VR_ID_Hospedagem integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
BEGIN
    IF NOT EXISTS (SELECT 1 FROM GH_Hospedagem WHERE ID_Hospedagem = VR_ID_Hospedagem) THEN
        VR_DS_RETORNO := 'ERRO: HOSPEDAGEM NÃO ENCONTRADA...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GH_HospedagemHospede WHERE ID_Hospedagem = VR_ID_Hospedagem) THEN
        VR_DS_RETORNO := 'ERRO: INCLUA PELO MENOS UM HÓSPEDE...'; RETURN;
    END IF;
    IF (SELECT count(*) FROM GH_HospedagemHospede
         WHERE ID_Hospedagem = VR_ID_Hospedagem AND IN_Responsavel = 1) <> 1 THEN
        VR_DS_RETORNO := 'ERRO: A HOSPEDAGEM PRECISA DE UM ÚNICO RESPONSÁVEL...'; RETURN;
    END IF;
    VR_DS_RETORNO := 'HOSPEDAGEM CONFERIDA...';
END $$;


-- Lança um item de consumo; o preço é o de convênio quando a hospedagem é de convênio e ele
-- é maior que zero (como Frm_Hospd.AcharItem mostra).
CREATE OR REPLACE FUNCTION PGH_HospedagemItem(
    VR_ID_Hospedagem integer, VR_ID_Item integer, VR_QT_Item numeric, VR_ID_Estoque integer, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vCli integer; vDs text; vUnit numeric(12,2);
BEGIN
    SELECT ID_Cliente INTO vCli FROM GH_Hospedagem
     WHERE ID_Hospedagem = VR_ID_Hospedagem AND DS_Situacao = 'ATIVA';
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: HOSPEDAGEM NÃO ENCONTRADA OU JÁ ENCERRADA...'; RETURN;
    END IF;
    SELECT DS_Item, CASE WHEN vCli IS NOT NULL AND COALESCE(VL_VendaEsp, 0) > 0 THEN VL_VendaEsp ELSE VL_Venda END
      INTO vDs, vUnit
      FROM GS_Item WHERE ID_Item = VR_ID_Item AND IN_Ativo = 1 AND IN_Venda = 1;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: PRODUTO NÃO ENCONTRADO OU NÃO É DE VENDA...'; RETURN;
    END IF;
    IF COALESCE(VR_QT_Item, 0) <= 0 THEN
        VR_DS_RETORNO := 'ERRO: INFORME A QUANTIDADE...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_Usuarios WHERE ID_Usuario = VR_ID_Usuario) THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO NÃO ENCONTRADO...'; RETURN;
    END IF;

    INSERT INTO GH_HospedagemItem (ID_Hospedagem, DT_Lancamento, ID_Item, QT_Item, VL_Unitario, VL_Total, ID_Usuario)
    VALUES (VR_ID_Hospedagem, now(), VR_ID_Item, VR_QT_Item, vUnit, round(VR_QT_Item * vUnit, 2), VR_ID_Usuario);
    VR_DS_RETORNO := 'ITEM LANÇADO: ' || vDs || '...';
END $$;


CREATE OR REPLACE FUNCTION PGH_HospedagemItemEstorno(
    VR_ID_Lancamento integer, VR_DS_Motivo text, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vEst smallint; vSit text; vMot text := NULLIF(trim(VR_DS_Motivo), '');
BEGIN
    SELECT I.IN_Estornado, H.DS_Situacao INTO vEst, vSit
      FROM GH_HospedagemItem I INNER JOIN GH_Hospedagem H ON H.ID_Hospedagem = I.ID_Hospedagem
     WHERE I.ID_Lancamento = VR_ID_Lancamento FOR UPDATE OF I;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: LANÇAMENTO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF vEst = 1 THEN
        VR_DS_RETORNO := 'ERRO: ITEM JÁ ESTORNADO...'; RETURN;
    END IF;
    IF vSit <> 'ATIVA' THEN
        VR_DS_RETORNO := 'ERRO: HOSPEDAGEM JÁ ENCERRADA...'; RETURN;
    END IF;
    IF vMot IS NULL THEN
        VR_DS_RETORNO := 'ERRO: INFORME O MOTIVO DO ESTORNO...'; RETURN;
    END IF;
    UPDATE GH_HospedagemItem SET IN_Estornado = 1, DS_MotivoEstorno = left(vMot, 250)
     WHERE ID_Lancamento = VR_ID_Lancamento;
    VR_DS_RETORNO := 'ITEM ESTORNADO...';
END $$;


-- Encerra a hospedagem (sem saldo a receber); o quarto vai para limpeza.
CREATE OR REPLACE FUNCTION PGH_Checkout(
    VR_ID_Hospedagem integer, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vQuarto integer; vNr text; vSaldo numeric(12,2);
BEGIN
    SELECT H.ID_Quarto, Q.NR_Quarto INTO vQuarto, vNr
      FROM GH_Hospedagem H INNER JOIN GH_Quarto Q ON Q.ID_Quarto = H.ID_Quarto
     WHERE H.ID_Hospedagem = VR_ID_Hospedagem AND H.DS_Situacao = 'ATIVA' FOR UPDATE OF H;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: HOSPEDAGEM NÃO ENCONTRADA OU JÁ ENCERRADA...'; RETURN;
    END IF;
    SELECT R.VL_Saldo INTO vSaldo FROM GH_FN_ResumoHospedagem(VR_ID_Hospedagem) R;
    IF vSaldo > 0 THEN
        VR_DS_RETORNO := 'ERRO: HÁ SALDO A RECEBER DE R$ '
            || translate(to_char(vSaldo, 'FM999,999,990.00'), ',.', '.,') || '. RECEBA ANTES DO CHECK-OUT...';
        RETURN;
    END IF;
    UPDATE GH_Hospedagem SET DS_Situacao = 'ENCERRADA', DT_Saida = now() WHERE ID_Hospedagem = VR_ID_Hospedagem;
    UPDATE GH_Quarto SET DS_Situacao = 'LIMPEZA' WHERE ID_Quarto = vQuarto;
    VR_DS_RETORNO := 'CHECK-OUT REALIZADO. QUARTO ' || vNr || ' EM LIMPEZA...';
END $$;
