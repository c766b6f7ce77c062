-- Lives programadas: as sete colunas que Arquivo.CarregarLista e CarregarLista2 leem, nesta ordem
CREATE TABLE IF NOT EXISTS lives_a (
  item INT NOT NULL PRIMARY KEY,
  Tipo VARCHAR(100) NOT NULL,
  Titulo VARCHAR(200) NOT NULL,
  Link VARCHAR(500) NOT NULL,
  Data DATE NOT NULL,
  Hora VARCHAR(5) NOT NULL,
  Status VARCHAR(50) NOT NULL
);
CREATE TABLE IF NOT EXISTS lives_b LIKE lives_a;
