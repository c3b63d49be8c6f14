-- S3MS: the rows the program treats as given.

-- The main window
INSERT INTO [s3SEEDS] ([NEXTSEED], [NEXTBATCH]) VALUES (1000, 1000);

-- Time and attendance

-- Help desk

-- Help desk management

-- Customer roles

-- Machine processing lists

-- Label designer

-- HR staff record

-- Sales map
