-- ArchPunti.db, the point archive: each archive is one table, which the archive form creates
-- (Nuovo archivio, Importa TAF). It ships without archives; VACUUM writes the empty database.
VACUUM;
