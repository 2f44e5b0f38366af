-- A small exam (id 1) for the example: two questions, one with a picture named media1.png.
INSERT INTO tblGeneralParameters VALUES ('Marque verdadero o falso', 'Conteste sí o no', 'Elija una respuesta', 'Elija las respuestas correctas', 'Complete la frase', 'Relacione las columnas', 'Ordene los pasos', 'Elija la fórmula correcta');
INSERT INTO tblSchool VALUES (1, 'Escuela Central');
INSERT INTO tblInstructor VALUES (1, 'Ana', 'López', 'Díaz', 'Dra.');
INSERT INTO tblClass VALUES (1, 1, 1);
INSERT INTO tblStudent VALUES (1, 'A100', 'Luis', 'Pérez', 'Gómez');
INSERT INTO tblExam VALUES (1, 1, 1, 'Álgebra', 'Bienvenido', 'Fin del examen', 1, 1, '2026-12-01 08:00:00', '2026-12-10 09:00:00', '2026-12-10 09:00:00', '2026-12-10 11:00:00', 1, 60, 'clave', 1, 'T1', 0);
INSERT INTO tblQuestion VALUES (1, 1, 'La suma de 2 y 2 es 4', 'Aritmética básica', NULL, 30, 0, 0, 1, 'media1.png');
INSERT INTO tblQuestion VALUES (2, 3, '¿Cuánto es 3 por 3?', 'Tabla del 3', NULL, 30, 0, 0, 0, NULL);
INSERT INTO tblExam_Question VALUES (1, 1, 1);
INSERT INTO tblExam_Question VALUES (1, 2, 2);
INSERT INTO tblAnswer VALUES (1, 1, 'Verdadero', 1, 0, 0, 0, 0, 0, NULL, NULL, NULL);
INSERT INTO tblAnswer VALUES (2, 2, '9', 1, 0, 0, 0, 0, 0, NULL, NULL, NULL);
INSERT INTO tblAnswer VALUES (3, 2, '6', 0, 0, 0, 0, 0, 0, NULL, NULL, NULL);
