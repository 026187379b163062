-- A data CD carries no licences: they are entered after its data is copied.
DELETE FROM staLizenzen;
