-- S3MS: the rows the program treats as given.

-- The main window
INSERT INTO [s3SEEDS] ([NEXTSEED], [NEXTBATCH]) VALUES (1000, 1000);

-- Time and attendance

-- Help desk
INSERT INTO [agHELPDESKSTATUS] ([SYSHELPDESKSTATUS], [sSTATUS], [DONOTINCLUDE]) VALUES (1, 'OPEN', 0), (2, 'BEING ACTIONED', 0), (3, 'BEING MONITORED', 0), (4, 'COMPLETED', 0), (5, 'CANCELLED', 1);
INSERT INTO [agHELPDESKPRIORITY] ([SYSHELPDESKPRIORITY], [sPRIORITY]) VALUES (1, 'URGENT'), (2, 'VERY HIGH'), (3, 'HIGH'), (4, 'MEDIUM'), (5, 'LOW'), (6, 'VERY LOW');

-- Help desk management

-- Customer roles

-- Machine processing lists
INSERT INTO [s3ORDERTYPELEVEL3] ([SYSID], [lDESC]) VALUES (1, 'Normal');
INSERT INTO [s3ORDERTYPELEVEL3] ([SYSID], [lDESC]) VALUES (2, 'Service');
INSERT INTO [s3ORDERTYPELEVEL3] ([SYSID], [lDESC]) VALUES (3, 'Internal');
INSERT INTO [s3GBDBVARS] ([iROW], [WEEKSTOPULL]) VALUES (1, 2);

-- Label designer

-- HR staff record

-- Sales map
