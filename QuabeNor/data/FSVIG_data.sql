-- Full text of FSVIG.fgd, made from the folder's page index: one row per file, its pages joined
-- in page order. The build script attaches that folder's FSVIS.fgd as "seiten" first.
INSERT INTO staArtikelInhalt (IDArtikel, Inhalt)
SELECT IDArtikel, group_concat(Inhalt, ' ')
FROM (SELECT IDArtikel, Inhalt FROM seiten.staArtikelInhaltSeiten ORDER BY IDArtikel, Seite)
GROUP BY IDArtikel;
