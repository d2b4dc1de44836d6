-- The sample game base of SM80 (Exemple.mdb): game 1, 8 periods of which 4 are played, 4 companies,
-- 3 products and 2 markets. Every game table starts with the column Jeu. Synthèse_Entreprises and
-- Ventes_Marchés hold the results that the graph documents draw.
CREATE TABLE Header_Jeu (Jeu INTEGER PRIMARY KEY, Titre TEXT, Derniere_Periode INTEGER, Nb_Ent INTEGER,
  Nb_Prod INTEGER, Nb_Marches INTEGER, X_Per INTEGER);
INSERT INTO Header_Jeu VALUES (1, 'Exemple de jeu', 8, 4, 3, 2, 4);

CREATE TABLE Base_Config (ID INTEGER PRIMARY KEY, LastGame INTEGER);
INSERT INTO Base_Config VALUES (1, 1);

CREATE TABLE Paramètres_Jeux (Jeu INTEGER, Titre TEXT, Objet TEXT, Auteur TEXT, [Date Création] DATETIME,
  [Date Maj] DATETIME, Périodicité SMALLINT, [Nb Périodes] SMALLINT, [Nb Entreprises] SMALLINT,
  [Nb Rayons] SMALLINT, [Nb Segments] SMALLINT, [Nb Chapitres] SMALLINT, [Nb CSP] SMALLINT, Modèle SMALLINT,
  Filtre SMALLINT, [Periode Active] SMALLINT, [Periode Calculée] SMALLINT, [Dernière Periode] SMALLINT,
  [Année Début] SMALLINT, [Mois Début] SMALLINT, Monnaie TEXT, Langue TEXT, URP TEXT, ID INTEGER PRIMARY KEY);
INSERT INTO Paramètres_Jeux VALUES (1, 'Exemple de jeu', 'Distribution', 'SM80', '2006-01-02 09:00:00',
  '2006-01-02 09:00:00', 3, 8, 4, 3, 2, 2, 2, 1, 0, 4, 4, 8, 2006, 1, 'Euro', 'Français', 'm²', 1);

CREATE TABLE Designations (Objet TEXT NOT NULL, Code INTEGER NOT NULL, Designation TEXT,
  PRIMARY KEY (Objet, Code));
INSERT INTO Designations VALUES
 ('Entreprise', 1, 'Alpha'), ('Entreprise', 2, 'Bêta'), ('Entreprise', 3, 'Gamma'), ('Entreprise', 4, 'Delta'),
 ('Produit', 1, 'Alimentation'), ('Produit', 2, 'Textile'), ('Produit', 3, 'Bazar'),
 ('Marche', 1, 'Urbain'), ('Marche', 2, 'Rural'),
 ('Periode', 1, '2006/T1'), ('Periode', 2, '2006/T2'), ('Periode', 3, '2006/T3'), ('Periode', 4, '2006/T4'),
 ('Periode', 5, '2007/T1'), ('Periode', 6, '2007/T2'), ('Periode', 7, '2007/T3'), ('Periode', 8, '2007/T4');

-- Counters used below to fill the grids.
CREATE TEMP TABLE N (I INTEGER);
INSERT INTO N VALUES (0), (1), (2), (3), (4), (5), (6), (7), (8);

CREATE TABLE Périodes (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Designation TEXT, Durée INTEGER,
  PRIMARY KEY (Jeu, Periode));
INSERT INTO Périodes SELECT 1, p.I, d.Designation, 3 FROM N p JOIN Designations d ON d.Objet = 'Periode' AND d.Code = p.I;

CREATE TABLE Conjoncture_Générale (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Designation TEXT,
  Inflation DOUBLE, Croissance DOUBLE, PRIMARY KEY (Jeu, Periode));
INSERT INTO Conjoncture_Générale SELECT 1, Periode, Designation, 1.5 + Periode / 10.0, 2.0 - Periode / 20.0 FROM Périodes;

CREATE TABLE Entreprises (Jeu INTEGER NOT NULL, Entreprise INTEGER NOT NULL, Designation TEXT,
  Capital_Social CURRENCY, Période_Début INTEGER, Surface DOUBLE, Frais_Structure_Fixe CURRENCY,
  Frais_Structure_Variable DOUBLE, PRIMARY KEY (Jeu, Entreprise));
INSERT INTO Entreprises SELECT 1, Code, Designation, 500000, 1, 2500, 40000, 0.05 FROM Designations WHERE Objet = 'Entreprise';

CREATE TABLE Rayons (Jeu INTEGER NOT NULL, Produit INTEGER NOT NULL, Designation TEXT, Prix_Base CURRENCY,
  PRIMARY KEY (Jeu, Produit));
INSERT INTO Rayons SELECT 1, Code, Designation, 10 * Code FROM Designations WHERE Objet = 'Produit';

CREATE TABLE Clientèle_Segments (Jeu INTEGER NOT NULL, Marche INTEGER NOT NULL, Designation TEXT,
  Population INTEGER, PRIMARY KEY (Jeu, Marche));
INSERT INTO Clientèle_Segments SELECT 1, Code, Designation, 100000 / Code FROM Designations WHERE Objet = 'Marche';

CREATE TABLE Rayons_Périodes (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Produit INTEGER NOT NULL,
  Designation TEXT, Demande INTEGER, PRIMARY KEY (Jeu, Periode, Produit));
INSERT INTO Rayons_Périodes SELECT 1, p.Periode, r.Produit, r.Designation, 1000 * r.Produit + 50 * p.Periode
  FROM Périodes p, Rayons r;

CREATE TABLE Clientèle_Marketing (Jeu INTEGER, Periode INTEGER NOT NULL, Produit INTEGER NOT NULL,
  Marche INTEGER NOT NULL, Sensibilité DOUBLE, PRIMARY KEY (Periode, Produit, Marche));
INSERT INTO Clientèle_Marketing SELECT 1, p.Periode, r.Produit, s.Marche, 0.5
  FROM Périodes p, Rayons r, Clientèle_Segments s;

CREATE TABLE Clientèle_Chapitre_Rayons (Jeu INTEGER, Produit INTEGER NOT NULL, Chapitre INTEGER NOT NULL,
  Pourcentage DOUBLE, PRIMARY KEY (Produit, Chapitre));
INSERT INTO Clientèle_Chapitre_Rayons SELECT 1, r.Produit, c.I, 100.0 / 3 FROM Rayons r, N c WHERE c.I BETWEEN 1 AND 2;

CREATE TABLE Clientèle_CSP_Chapitres (Jeu INTEGER, CSP INTEGER NOT NULL, Chapitre INTEGER NOT NULL,
  Pourcentage DOUBLE, PRIMARY KEY (CSP, Chapitre));
INSERT INTO Clientèle_CSP_Chapitres SELECT 1, s.I, c.I, 50 FROM N s, N c WHERE s.I BETWEEN 1 AND 2 AND c.I BETWEEN 1 AND 2;

CREATE TABLE Matrice_LP (Jeu INTEGER, Largeur INTEGER NOT NULL, Profondeur INTEGER NOT NULL, Coefficient DOUBLE,
  PRIMARY KEY (Largeur, Profondeur));

-- Decisions and results of the companies, for the periods played.
CREATE TABLE Décisions_Générales (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Budget_Publicité CURRENCY, Effectif INTEGER, PRIMARY KEY (Jeu, Periode, Entreprise));
CREATE TABLE Décisions_Administrateur (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Taux_Intérêt DOUBLE, PRIMARY KEY (Jeu, Periode, Entreprise));
CREATE TABLE Décisions_Rayons (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Produit INTEGER NOT NULL, Designation TEXT, Prix CURRENCY, Achats INTEGER,
  PRIMARY KEY (Jeu, Periode, Entreprise, Produit));
CREATE TABLE Résultats_Généraux (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Chiffre_Affaires CURRENCY, Résultat CURRENCY, PRIMARY KEY (Jeu, Periode, Entreprise));
CREATE TABLE Résultats_CR (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Charges CURRENCY, Produits CURRENCY, PRIMARY KEY (Jeu, Periode, Entreprise));
CREATE TABLE Résultats_BL (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Actif CURRENCY, Passif CURRENCY, PRIMARY KEY (Jeu, Periode, Entreprise));
CREATE TABLE Résultats_Rayons (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Produit INTEGER NOT NULL, Ventes INTEGER, Stock SMALLINT, Rupture BOOLEAN, Marge CURRENCY, Taux_Marge DOUBLE,
  Date_Calcul DATETIME, Commentaire TEXT, PRIMARY KEY (Jeu, Periode, Entreprise, Produit));
CREATE TABLE Résultats_CRR (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Produit INTEGER NOT NULL, Marge CURRENCY, PRIMARY KEY (Jeu, Periode, Entreprise, Produit));
CREATE TABLE Résultats_Marketing (Jeu INTEGER NOT NULL, Periode INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Produit INTEGER NOT NULL, Marche INTEGER NOT NULL, Part_Marché DOUBLE,
  PRIMARY KEY (Jeu, Periode, Entreprise, Produit, Marche));

INSERT INTO Décisions_Générales SELECT 1, p.I, e.I, 10000 * e.I + 1000 * p.I, 20 + e.I FROM N p, N e
  WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;
INSERT INTO Décisions_Administrateur SELECT 1, p.I, e.I, 4.5 FROM N p, N e WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;
INSERT INTO Décisions_Rayons SELECT 1, p.I, e.I, r.Produit, r.Designation, r.Prix_Base + e.I, 100 * r.Produit
  FROM N p, N e, Rayons r WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;
INSERT INTO Résultats_Généraux SELECT 1, p.I, e.I, 100000 * e.I + 5000 * p.I, 8000 * e.I - 1000 * p.I FROM N p, N e
  WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;
INSERT INTO Résultats_Rayons SELECT 1, p.I, e.I, r.Produit, 500 * r.Produit + 10 * e.I, 50, 0, 1000 * e.I, 0.25,
  '2006-12-31 00:00:00', '' FROM N p, N e, Rayons r WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;
INSERT INTO Résultats_Marketing SELECT 1, p.I, e.I, r.Produit, s.Marche, 25 FROM N p, N e, Rayons r, Clientèle_Segments s
  WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;

-- Results drawn by the graph documents (document 7 and document 8 of the common base).
CREATE TABLE Synthèse_Entreprises (Jeu INTEGER NOT NULL, Période INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Chiffre_Affaires CURRENCY, Résultat_Net CURRENCY, Trésorerie CURRENCY, PRIMARY KEY (Jeu, Période, Entreprise));
INSERT INTO Synthèse_Entreprises SELECT 1, p.I, e.I, 100000 * e.I + 7000 * p.I * p.I, 9000 * e.I - 1500 * p.I,
  50000 + 2500 * e.I * p.I FROM N p, N e WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4;

CREATE TABLE Ventes_Marchés (Jeu INTEGER NOT NULL, Période INTEGER NOT NULL, Entreprise INTEGER NOT NULL,
  Produit INTEGER NOT NULL, Marche INTEGER NOT NULL, Ventes INTEGER, Prix DOUBLE, Part_Marché DOUBLE,
  PRIMARY KEY (Jeu, Période, Entreprise, Produit, Marche));
INSERT INTO Ventes_Marchés SELECT 1, p.I, e.I, r.I, m.I, 1000 * r.I + 100 * e.I + 10 * p.I + m.I,
  9.5 + r.I + e.I / 2.0, 10.0 + 5 * e.I + p.I + m.I
  FROM N p, N e, N r, N m WHERE p.I BETWEEN 1 AND 4 AND e.I BETWEEN 1 AND 4 AND r.I BETWEEN 1 AND 3 AND m.I BETWEEN 1 AND 2;
