-- Sample Canadian postal code data for the Jet stand-in: the table that Form1 reads, with sample
-- rows around Ottawa (real coordinates; the figures are samples) and two far away. Jet compares text
-- without regard to case, hence NOCASE.
CREATE TABLE PostalCodeDatabase (
    PostalCode TEXT NOT NULL COLLATE NOCASE, Latitude DOUBLE NOT NULL, Longitude DOUBLE NOT NULL, City TEXT NOT NULL,
    Province TEXT NOT NULL, AreaCode TEXT NOT NULL, Population INTEGER NOT NULL, Dwellings INTEGER NOT NULL);

INSERT INTO PostalCodeDatabase VALUES
('K1A 0A6', 45.4236, -75.7009, 'Ottawa', 'ON', '613', 10, 2),
('K1A 0B1', 45.4215, -75.6972, 'Ottawa', 'ON', '613', 20, 4),
('K1P 1J1', 45.4208, -75.6967, 'Ottawa', 'ON', '613', 300, 150),
('K1S 5B6', 45.3876, -75.6960, 'Ottawa', 'ON', '613', 900, 400),
('J8X 3X7', 45.4288, -75.7130, 'Gatineau', 'QC', '819', 700, 350),
('K7L 3N6', 44.2253, -76.4951, 'Kingston', 'ON', '613', 800, 380),
('M5V 3L9', 43.6426, -79.3871, 'Toronto', 'ON', '416', 1200, 700);
