-- Caixa do PDV: abertura, sangria/suprimento/recebimento, estorno, contagem e fechamento.
-- Cada movimento nomeia a forma de pagamento; o que sai da gaveta é negativo; o troco
-- inicial conta em dinheiro; o estorno lança o valor contrário (a soma fica como antes).

CREATE OR REPLACE FUNCTION PGC_PDVCaixaAbrir(
    VR_ID_Empresa integer, VR_ID_PDV integer, VR_ID_Usuario integer, VR_VL_Abertura numeric,
    OUT VR_DS_RETORNO text, OUT VR_ID_PDVCaixa integer)
LANGUAGE plpgsql AS $$
DECLARE vDin integer;
BEGIN
    VR_VL_Abertura := COALESCE(VR_VL_Abertura, 0);
    -- trava a estação: um caixa aberto por estação
    PERFORM 1 FROM GC_PDV WHERE ID_PDV = VR_ID_PDV AND IN_Inativo = 0
       AND (VR_ID_Empresa IS NULL OR ID_Empresa = VR_ID_Empresa) FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: TERMINAL NÃO ENCONTRADO OU INATIVO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_Usuarios WHERE ID_Usuario = VR_ID_Usuario) THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF VR_VL_Abertura < 0 THEN
        VR_DS_RETORNO := 'ERRO: O TROCO INICIAL NÃO PODE SER NEGATIVO...'; RETURN;
    END IF;
    IF EXISTS (SELECT 1 FROM GC_PDVCaixa WHERE ID_PDV = VR_ID_PDV AND DT_Fechamento IS NULL) THEN
        VR_DS_RETORNO := 'ERRO: JÁ EXISTE UM CAIXA ABERTO NESTE TERMINAL...'; RETURN;
    END IF;
    IF VR_VL_Abertura > 0 THEN
        SELECT ID_TpPagto INTO vDin FROM GF_TpPagto WHERE IN_Dinheiro = 1 ORDER BY ID_TpPagto LIMIT 1;
        IF vDin IS NULL THEN
            VR_DS_RETORNO := 'ERRO: NENHUMA FORMA DE PAGAMENTO EM DINHEIRO CADASTRADA...'; RETURN;
        END IF;
    END IF;

    INSERT INTO GC_PDVCaixa (ID_PDV, DT_Abertura, ID_UsuAbertura)
    VALUES (VR_ID_PDV, now(), VR_ID_Usuario) RETURNING ID_PDVCaixa INTO VR_ID_PDVCaixa;
    IF VR_VL_Abertura > 0 THEN
        INSERT INTO GC_PDVCaixaMov (ID_PDVCaixa, DT_Mov, TP_Mov, ID_TpPagto, VL_Mov, ID_Usuario, DS_Motivo)
        VALUES (VR_ID_PDVCaixa, now(), 'ABERTURA', vDin, VR_VL_Abertura, VR_ID_Usuario, 'TROCO INICIAL');
    END IF;
    VR_DS_RETORNO := 'CAIXA ' || VR_ID_PDVCaixa || ' ABERTO...';
END $$;


CREATE OR REPLACE FUNCTION PGC_PDVCaixaMov(
    VR_ID_PDVCaixa integer, VR_TP_Mov text, VR_ID_TpPagto integer, VR_VL_Mov numeric,
    VR_DS_Motivo text, VR_DS_Origem text, VR_ID_Origem integer, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE
    vTipo text := upper(trim(VR_TP_Mov));
    vMot  text := NULLIF(trim(VR_DS_Motivo), '');
    vOrig text := NULLIF(upper(trim(VR_DS_Origem)), '');
BEGIN
    PERFORM 1 FROM GC_PDVCaixa WHERE ID_PDVCaixa = VR_ID_PDVCaixa AND DT_Fechamento IS NULL FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: CAIXA NÃO ESTÁ ABERTO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_Usuarios WHERE ID_Usuario = VR_ID_Usuario) THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF COALESCE(VR_VL_Mov, 0) <= 0 THEN
        VR_DS_RETORNO := 'ERRO: INFORME UM VALOR MAIOR QUE ZERO...'; RETURN;
    END IF;

    IF vTipo IN ('SANGRIA', 'SUPRIMENTO') THEN
        -- sempre em dinheiro, sem origem
        IF vMot IS NULL THEN
            VR_DS_RETORNO := 'ERRO: INFORME O MOTIVO...'; RETURN;
        END IF;
        SELECT ID_TpPagto INTO VR_ID_TpPagto FROM GF_TpPagto WHERE IN_Dinheiro = 1 ORDER BY ID_TpPagto LIMIT 1;
        IF VR_ID_TpPagto IS NULL THEN
            VR_DS_RETORNO := 'ERRO: NENHUMA FORMA DE PAGAMENTO EM DINHEIRO CADASTRADA...'; RETURN;
        END IF;
        IF vTipo = 'SANGRIA' THEN VR_VL_Mov := -VR_VL_Mov; END IF;
        vOrig := NULL; VR_ID_Origem := NULL;
    ELSIF vTipo = 'RECEBIMENTO' THEN
        IF NOT EXISTS (SELECT 1 FROM GF_TpPagto WHERE ID_TpPagto = VR_ID_TpPagto) THEN
            VR_DS_RETORNO := 'ERRO: ESCOLHA A FORMA DE PAGAMENTO...'; RETURN;
        END IF;
        IF vOrig = 'GH_HOSPEDAGEM' AND NOT EXISTS (SELECT 1 FROM GH_Hospedagem
               WHERE ID_Hospedagem = VR_ID_Origem AND DS_Situacao = 'ATIVA') THEN
            VR_DS_RETORNO := 'ERRO: HOSPEDAGEM NÃO ENCONTRADA OU JÁ ENCERRADA...'; RETURN;
        END IF;
    ELSE
        VR_DS_RETORNO := 'ERRO: TIPO DE MOVIMENTO INVÁLIDO (' || COALESCE(vTipo, '') || ')...'; RETURN;
    END IF;

    INSERT INTO GC_PDVCaixaMov (ID_PDVCaixa, DT_Mov, TP_Mov, ID_TpPagto, VL_Mov, DS_Origem, ID_Origem, ID_Usuario, DS_Motivo)
    VALUES (VR_ID_PDVCaixa, now(), vTipo, VR_ID_TpPagto, VR_VL_Mov, vOrig, VR_ID_Origem, VR_ID_Usuario, left(vMot, 250));
    VR_DS_RETORNO := CASE vTipo WHEN 'SANGRIA' THEN 'SANGRIA REGISTRADA...' ELSE vTipo || ' REGISTRADO...' END;
END $$;


-- O movimento fica, marcado; o contrário (também marcado, para não ser estornado) zera a soma.
CREATE OR REPLACE FUNCTION PGC_PDVCaixaEstorno(
    VR_ID_PDVCaixaMov integer, VR_DS_Motivo text, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE
    m    GC_PDVCaixaMov%ROWTYPE;
    vMot text := NULLIF(trim(VR_DS_Motivo), '');
BEGIN
    SELECT * INTO m FROM GC_PDVCaixaMov WHERE ID_PDVCaixaMov = VR_ID_PDVCaixaMov FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: MOVIMENTO NÃO ENCONTRADO...'; RETURN;
    END IF;
    IF m.TP_Mov = 'ESTORNO' THEN
        VR_DS_RETORNO := 'ERRO: UM ESTORNO NÃO PODE SER ESTORNADO...'; RETURN;
    END IF;
    IF m.IN_Estornado = 1 THEN
        VR_DS_RETORNO := 'ERRO: MOVIMENTO JÁ ESTORNADO...'; RETURN;
    END IF;
    IF vMot IS NULL THEN
        VR_DS_RETORNO := 'ERRO: INFORME O MOTIVO DO ESTORNO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_PDVCaixa WHERE ID_PDVCaixa = m.ID_PDVCaixa AND DT_Fechamento IS NULL) THEN
        VR_DS_RETORNO := 'ERRO: O CAIXA DESTE MOVIMENTO JÁ FOI FECHADO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_Usuarios WHERE ID_Usuario = VR_ID_Usuario) THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO NÃO ENCONTRADO...'; RETURN;
    END IF;

    UPDATE GC_PDVCaixaMov
       SET IN_Estornado = 1,
           DS_Motivo = left(concat_ws(' / ', NULLIF(DS_Motivo, ''), 'ESTORNO: ' || vMot), 250)
     WHERE ID_PDVCaixaMov = m.ID_PDVCaixaMov;
    INSERT INTO GC_PDVCaixaMov (ID_PDVCaixa, DT_Mov, TP_Mov, ID_TpPagto, VL_Mov, DS_Origem, ID_Origem, ID_Usuario, DS_Motivo, IN_Estornado)
    VALUES (m.ID_PDVCaixa, now(), 'ESTORNO', m.ID_TpPagto, -m.VL_Mov, m.DS_Origem, m.ID_Origem, VR_ID_Usuario,
            left('ESTORNO DO MOVIMENTO ' || m.ID_PDVCaixaMov || ': ' || vMot, 250), 1);
    VR_DS_RETORNO := 'MOVIMENTO ESTORNADO...';
END $$;


-- Valor contado de uma forma de pagamento, ao lado da soma do sistema e da diferença.
CREATE OR REPLACE FUNCTION PGC_PDVCaixaFechValor(
    VR_ID_PDVCaixa integer, VR_ID_TpPagto integer, VR_VL_Informado numeric,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
DECLARE vSis numeric(12,2);
BEGIN
    PERFORM 1 FROM GC_PDVCaixa WHERE ID_PDVCaixa = VR_ID_PDVCaixa AND DT_Fechamento IS NULL FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: CAIXA NÃO ESTÁ ABERTO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GF_TpPagto WHERE ID_TpPagto = VR_ID_TpPagto) THEN
        VR_DS_RETORNO := 'ERRO: FORMA DE PAGAMENTO NÃO ENCONTRADA...'; RETURN;
    END IF;
    VR_VL_Informado := COALESCE(VR_VL_Informado, 0);
    SELECT COALESCE(SUM(VL_Mov), 0) INTO vSis FROM GC_PDVCaixaMov
     WHERE ID_PDVCaixa = VR_ID_PDVCaixa AND ID_TpPagto = VR_ID_TpPagto;

    INSERT INTO GC_PDVCaixaFech (ID_PDVCaixa, ID_TpPagto, VL_Sistema, VL_Informado, VL_Diferenca)
    VALUES (VR_ID_PDVCaixa, VR_ID_TpPagto, vSis, VR_VL_Informado, VR_VL_Informado - vSis)
    ON CONFLICT (ID_PDVCaixa, ID_TpPagto) DO UPDATE
       SET VL_Sistema = EXCLUDED.VL_Sistema, VL_Informado = EXCLUDED.VL_Informado, VL_Diferenca = EXCLUDED.VL_Diferenca;
    VR_DS_RETORNO := 'VALOR CONTADO GRAVADO...';
END $$;


-- Fecha o caixa; toda forma com movimento fica no resultado (sem contagem, contado 0).
CREATE OR REPLACE FUNCTION PGC_PDVCaixaFechar(
    VR_ID_PDVCaixa integer, VR_ID_Usuario integer,
    OUT VR_DS_RETORNO text)
LANGUAGE plpgsql AS $$
BEGIN
    PERFORM 1 FROM GC_PDVCaixa WHERE ID_PDVCaixa = VR_ID_PDVCaixa AND DT_Fechamento IS NULL FOR UPDATE;
    IF NOT FOUND THEN
        VR_DS_RETORNO := 'ERRO: CAIXA NÃO ESTÁ ABERTO...'; RETURN;
    END IF;
    IF NOT EXISTS (SELECT 1 FROM GC_Usuarios WHERE ID_Usuario = VR_ID_Usuario) THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO NÃO ENCONTRADO...'; RETURN;
    END IF;

    -- somas finais do sistema (as contadas ficam como foram informadas)
    UPDATE GC_PDVCaixaFech F SET VL_Sistema = 0, VL_Diferenca = F.VL_Informado WHERE F.ID_PDVCaixa = VR_ID_PDVCaixa;
    INSERT INTO GC_PDVCaixaFech (ID_PDVCaixa, ID_TpPagto, VL_Sistema, VL_Informado, VL_Diferenca)
    SELECT VR_ID_PDVCaixa, M.ID_TpPagto, SUM(M.VL_Mov), 0, -SUM(M.VL_Mov)
      FROM GC_PDVCaixaMov M WHERE M.ID_PDVCaixa = VR_ID_PDVCaixa GROUP BY M.ID_TpPagto
    ON CONFLICT (ID_PDVCaixa, ID_TpPagto) DO UPDATE
       SET VL_Sistema = EXCLUDED.VL_Sistema, VL_Diferenca = GC_PDVCaixaFech.VL_Informado - EXCLUDED.VL_Sistema;

    UPDATE GC_PDVCaixa SET DT_Fechamento = now(), ID_UsuFechamento = VR_ID_Usuario
     WHERE ID_PDVCaixa = VR_ID_PDVCaixa;
    VR_DS_RETORNO := 'CAIXA ' || VR_ID_PDVCaixa || ' FECHADO...';
END $$;
