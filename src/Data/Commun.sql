-- The common base of SM80 (Commun.mdb): the documents, their lines and the lexicon. Each text has
-- the column of the current language and one per language number (1 French, 2 English), which
-- the translation copies from one language to another.
CREATE TABLE Documents (
  Document INTEGER NOT NULL, Tableau INTEGER NOT NULL,
  Titre TEXT, SousTitre TEXT, Titre1 TEXT, SousTitre1 TEXT, Titre2 TEXT, SousTitre2 TEXT,
  NomTable TEXT, Graphes BOOLEAN, GraphType TEXT, parProduit BOOLEAN, parMarché BOOLEAN,
  Automatique BOOLEAN, Editable BOOLEAN,
  PRIMARY KEY (Document, Tableau));

CREATE TABLE Documents_Lignes (
  ID INTEGER PRIMARY KEY, Document INTEGER, Tableau INTEGER, Ligne INTEGER, Col INTEGER,
  Rubrique TEXT, Style INTEGER, Libellé TEXT, Libellé1 TEXT, Libellé2 TEXT,
  Type INTEGER, Format TEXT, CodeAlignement INTEGER,
  GraphX BOOLEAN, GraphY BOOLEAN, GraphZ BOOLEAN, GraphT BOOLEAN, GraphS BOOLEAN, Erreur INTEGER);

CREATE TABLE Lexique (
  ID INTEGER PRIMARY KEY, Code TEXT, Designation TEXT, Designation1 TEXT, Designation2 TEXT);

INSERT INTO Documents VALUES
 (1, 1, 'Paramètres du jeu', 'Nombre d''entreprises, de produits et de marchés', 'Paramètres du jeu', 'Nombre d''entreprises, de produits et de marchés', NULL, NULL,
  'Paramètres_Jeux', 0, '', 0, 0, 0, 1),
 (7, 1, 'Synthèse des entreprises', 'Chiffre d''affaires, résultat et trésorerie', 'Synthèse des entreprises', 'Chiffre d''affaires, résultat et trésorerie', NULL, NULL,
  'Synthèse_Entreprises', 1, 'Bar', 0, 0, 0, 0),
 (8, 1, 'Ventes par produit et marché', 'Quantités, prix et parts de marché', 'Ventes par produit et marché', 'Quantités, prix et parts de marché', NULL, NULL,
  'Ventes_Marchés', 1, 'Line', 1, 1, 0, 0),
 (9, 1, 'Résultats des rayons', 'Lignes générées', 'Résultats des rayons', 'Lignes générées', NULL, NULL,
  'Résultats_Rayons', 0, '', 0, 0, 1, 0);

INSERT INTO Documents_Lignes (Document, Tableau, Ligne, Col, Rubrique, Style, Libellé, Libellé1, Libellé2, Type, Format, CodeAlignement, GraphX, GraphY, GraphZ, GraphT, GraphS, Erreur) VALUES
 (1, 1, 10, 0, 'Titre', 0, 'Titre', 'Titre', NULL, 1, '', 2, 0, 0, 0, 0, 0, 0),
 (1, 1, 20, 0, 'Nb Entreprises', 0, 'Nombre d''entreprises', 'Nombre d''entreprises', NULL, 3, '# ### ###', 1, 0, 0, 0, 0, 0, 0),
 (7, 1, 10, 0, 'Période', 0, 'Période', 'Période', NULL, 4, '# ### ###', 1, 1, 0, 0, 0, 0, 0),
 (7, 1, 20, 0, 'Entreprise', 0, 'Entreprise', 'Entreprise', NULL, 4, '# ### ###', 1, 1, 0, 0, 0, 1, 0),
 (7, 1, 30, 0, 'Chiffre_Affaires', 0, 'Chiffre d''affaires', 'Chiffre d''affaires', NULL, 5, '# ### ###', 1, 0, 1, 1, 1, 0, 0),
 (7, 1, 40, 0, 'Résultat_Net', 0, 'Résultat net', 'Résultat net', NULL, 5, '# ### ###', 1, 0, 1, 1, 0, 0, 0),
 (7, 1, 50, 0, 'Trésorerie', 0, 'Trésorerie', 'Trésorerie', NULL, 5, '# ### ###', 1, 0, 1, 1, 1, 0, 0),
 (7, 1, 60, 0, 'X', 0, 'Séparateur', 'Séparateur', NULL, 0, '', 0, 1, 1, 1, 1, 1, 0),
 (7, 1, 70, 0, 'Effectif', 0, 'Effectif (à recalculer)', 'Effectif (à recalculer)', NULL, 4, '# ### ###', 1, 0, 1, 1, 1, 0, 1),
 (8, 1, 10, 0, 'Période', 0, 'Période', 'Période', NULL, 4, '# ### ###', 1, 1, 0, 0, 0, 1, 0),
 (8, 1, 20, 0, 'Entreprise', 0, 'Entreprise', 'Entreprise', NULL, 4, '# ### ###', 1, 1, 0, 0, 0, 1, 0),
 (8, 1, 30, 0, 'Ventes', 0, 'Ventes (unités)', 'Ventes (unités)', NULL, 4, '# ### ###', 1, 0, 1, 1, 1, 0, 0),
 (8, 1, 40, 0, 'Prix', 0, 'Prix de vente', 'Prix de vente', NULL, 6, '#.##', 2, 0, 1, 1, 0, 0, 0),
 (8, 1, 50, 0, 'Part_Marché', 0, '% Part de marché', '% Part de marché', NULL, 6, '#.##', 2, 0, 1, 1, 1, 0, 0);

INSERT INTO Lexique (Code, Designation, Designation1, Designation2) VALUES
 ('ENT', 'Entreprise', 'Entreprise', NULL),
 ('PER', 'Période', 'Période', NULL),
 ('PDT', 'Produit', 'Produit', NULL),
 ('MAR', 'Marché', 'Marché', NULL);
