-- Login da estação: a estação (máquina) e o usuário (nome e senha).
-- Devolve uma linha com o retorno e os dados que Mod_PDV.Entrar lê.
CREATE OR REPLACE FUNCTION PGC_PDVLogin(
    VR_NM_Maquina text, VR_NM_Usuario text, VR_DS_Senha text,
    OUT VR_DS_RETORNO text,
    OUT ID_Usuario integer, OUT NM_Usuario text,
    OUT ID_Empresa integer, OUT DS_Empresa text,
    OUT ID_PDV integer, OUT DS_PDV text, OUT TP_PDV text,
    OUT IN_TouchScreen smallint, OUT ID_Estoque integer, OUT ID_PDVCaixa integer,
    OUT NM_Impressora text, OUT NR_LarguraCupom integer)
LANGUAGE plpgsql AS $$
#variable_conflict use_column
BEGIN
    SELECT P.ID_PDV, P.ID_Empresa, P.DS_PDV, P.TP_PDV, P.IN_TouchScreen, P.ID_Estoque,
           P.NM_Impressora, P.NR_LarguraCupom, COALESCE(NULLIF(E.DS_Empresa, ''), E.NM_Fantasia)
      INTO ID_PDV, ID_Empresa, DS_PDV, TP_PDV, IN_TouchScreen, ID_Estoque,
           NM_Impressora, NR_LarguraCupom, DS_Empresa
      FROM GC_PDV P LEFT JOIN GC_Empresas E ON E.ID_Empresa = P.ID_Empresa
     WHERE P.NM_Maquina = upper(VR_NM_Maquina) AND P.IN_Inativo = 0
     ORDER BY P.ID_PDV LIMIT 1;
    IF ID_PDV IS NULL THEN
        VR_DS_RETORNO := 'ERRO: TERMINAL NÃO CADASTRADO OU INATIVO (' || COALESCE(upper(VR_NM_Maquina), '') || ')...';
        RETURN;
    END IF;

    SELECT U.ID_Usuario, U.NM_Usuario INTO ID_Usuario, NM_Usuario
      FROM GC_Usuarios U
     WHERE U.NM_Usuario = VR_NM_Usuario AND U.DS_Senha = VR_DS_Senha AND U.IN_Inativo = 0
     ORDER BY U.ID_Usuario LIMIT 1;
    IF ID_Usuario IS NULL THEN
        VR_DS_RETORNO := 'ERRO: USUÁRIO OU SENHA INVÁLIDOS...';
        RETURN;
    END IF;

    -- o caixa ainda aberto desta estação (ou nulo)
    SELECT C.ID_PDVCaixa INTO ID_PDVCaixa
      FROM GC_PDVCaixa C
     WHERE C.ID_PDV = PGC_PDVLogin.ID_PDV AND C.DT_Fechamento IS NULL
     ORDER BY C.ID_PDVCaixa DESC LIMIT 1;

    VR_DS_RETORNO := 'BEM-VINDO(A), ' || upper(NM_Usuario) || '...';
END $$;
