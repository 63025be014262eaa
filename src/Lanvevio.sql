CREATE TABLE Clientes (
    Codigo INT NOT NULL PRIMARY KEY,
    Nome VARCHAR(50) NOT NULL,
    Cidade VARCHAR(50) NOT NULL,
    Idade INT NOT NULL
);

INSERT INTO Clientes (Codigo, Nome, Cidade, Idade) VALUES
    (1, 'Ana Souza', 'São Paulo', 34),
    (2, 'Bruno Lima', 'Curitiba', 45),
    (3, 'Carla D''Ávila', 'Recife', 28),
    (4, 'Daniel Rocha', 'Porto Alegre', 52),
    (5, 'Elisa Santos', 'Salvador', 40);
