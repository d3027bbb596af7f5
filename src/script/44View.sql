-- One row per statement: sinistrosTotais = sum of premioTotal of the claim receipts it holds (sinistrosPrestacao).
CREATE VIEW v_prestacoesSinistrosTotais
AS
SELECT prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos,
       ISNULL(SUM(sinistros.premioTotal), 0) AS sinistrosTotais
FROM prestacao
LEFT OUTER JOIN sinistrosPrestacao ON prestacao.IDAgente = sinistrosPrestacao.IDAgente AND prestacao.IDCompanhia = sinistrosPrestacao.IDCompanhia
    AND prestacao.IDPrestacao = sinistrosPrestacao.IDPrestacao AND prestacao.directos = sinistrosPrestacao.directos
LEFT OUTER JOIN sinistros ON sinistrosPrestacao.IDAgente = sinistros.IDAgente AND sinistrosPrestacao.IDCompanhia = sinistros.IDCompanhia AND sinistrosPrestacao.IDRamo = sinistros.IDRamo AND sinistrosPrestacao.IDApolice = sinistros.IDApolice AND sinistrosPrestacao.IDSinistro = sinistros.IDSinistro
GROUP BY prestacao.IDAgente, prestacao.IDCompanhia, prestacao.IDPrestacao, prestacao.directos
