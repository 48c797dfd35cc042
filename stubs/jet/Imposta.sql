-- Layout of Imposta.dat (the intermediaries, Enti) as the program reads it.
CREATE TABLE Enti (F_ENT_____ID INTEGER PRIMARY KEY, F_ENT___ENTE TEXT COLLATE NOCASE);
