-- Sample US ZIP code data for the Jet stand-in: the table that Form1 reads, with sample rows around
-- Beaufort, SC (real coordinates; the figures are samples). 29401 lies just beyond 50 miles of 29902.
CREATE TABLE ZipCodeDatabase_DELUXE_BUSINESS (
    ZipCode TEXT NOT NULL, Latitude DOUBLE NOT NULL, Longitude DOUBLE NOT NULL,
    City TEXT NOT NULL, CityAliasName TEXT NOT NULL, State TEXT NOT NULL, County TEXT NOT NULL,
    AreaCode TEXT NOT NULL, ClassificationCode TEXT NOT NULL,
    Population INTEGER NOT NULL, WhitePopulation INTEGER NOT NULL, BlackPopulation INTEGER NOT NULL,
    HispanicPopulation INTEGER NOT NULL, AsianPopulation INTEGER NOT NULL, HawaiianPopulation INTEGER NOT NULL,
    IndianPopulation INTEGER NOT NULL, OtherPopulation INTEGER NOT NULL, MalePopulation INTEGER NOT NULL,
    FemalePopulation INTEGER NOT NULL, HouseholdsPerZipcode INTEGER NOT NULL, PersonsPerHousehold DOUBLE NOT NULL,
    AverageHouseValue INTEGER NOT NULL, IncomePerHousehold INTEGER NOT NULL, NumberOfBusinesses INTEGER NOT NULL,
    DeliveryResidential INTEGER NOT NULL, DeliveryBusiness INTEGER NOT NULL, DeliveryTotal INTEGER NOT NULL,
    MedianAge DOUBLE NOT NULL, PopulationEstimate INTEGER NOT NULL, GrowthIncreasePercentage DOUBLE NOT NULL);

INSERT INTO ZipCodeDatabase_DELUXE_BUSINESS VALUES
('29902', 32.4125, -80.6877, 'Beaufort', 'Beaufort', 'SC', 'Beaufort', '843', '', 12000, 7000, 4000, 600, 200, 20, 80, 100, 5900, 6100, 4800, 2.4, 180000, 52000, 900, 4700, 500, 5200, 38.5, 12300, 2.5),
('29904', 32.4608, -80.6724, 'Beaufort', 'Beaufort', 'SC', 'Beaufort', '843', 'P', 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 20, 0, 300, 300, 0, 0, 0),
('29906', 32.4455, -80.7526, 'Beaufort', 'Beaufort', 'SC', 'Beaufort', '843', '', 24000, 15000, 7000, 1500, 400, 50, 150, 900, 11900, 12100, 8900, 2.7, 160000, 48000, 700, 8800, 400, 9200, 34.0, 24800, 3.1),
('29906', 32.4455, -80.7526, 'Beaufort', 'Burton', 'SC', 'Beaufort', '843', '', 24000, 15000, 7000, 1500, 400, 50, 150, 900, 11900, 12100, 8900, 2.7, 160000, 48000, 700, 8800, 400, 9200, 34.0, 24800, 3.1),
('29907', 32.4530, -80.6153, 'Beaufort', 'Beaufort', 'SC', 'Beaufort', '843', '', 13000, 10000, 2200, 500, 200, 10, 40, 50, 6400, 6600, 5200, 2.5, 250000, 61000, 500, 5600, 300, 5900, 42.0, 13500, 2.0),
('29914', 32.5519, -80.6760, 'Dale', 'Dale', 'SC', 'Beaufort', '843', '', 800, 300, 480, 10, 0, 0, 5, 5, 390, 410, 300, 2.7, 90000, 32000, 10, 320, 10, 330, 40.0, 790, -0.5),
('29920', 32.3835, -80.5430, 'Saint Helena Island', 'Saint Helena Island', 'SC', 'Beaufort', '843', '', 9000, 4500, 4200, 200, 40, 5, 25, 30, 4400, 4600, 3800, 2.4, 200000, 40000, 200, 4000, 150, 4150, 45.0, 9100, 1.0),
('29941', 32.5490, -80.8080, 'Sheldon', 'Sheldon', 'SC', 'Beaufort', '843', '', 1500, 600, 850, 30, 5, 0, 5, 10, 740, 760, 560, 2.7, 110000, 36000, 30, 600, 30, 630, 39.0, 1490, 0.0),
('29945', 32.6880, -80.8490, 'Yemassee', 'Yemassee', 'SC', 'Hampton', '843', '', 5000, 2000, 2800, 120, 20, 0, 20, 40, 2450, 2550, 1900, 2.6, 85000, 30000, 90, 2100, 100, 2200, 38.0, 4950, -0.3),
('29910', 32.2389, -80.8767, 'Bluffton', 'Bluffton', 'SC', 'Beaufort', '843', '', 45000, 36000, 4000, 4000, 800, 30, 100, 70, 21800, 23200, 17000, 2.6, 320000, 75000, 1800, 18500, 1500, 20000, 41.0, 47000, 4.5),
('29928', 32.1618, -80.7545, 'Hilton Head Island', 'Hilton Head Island', 'SC', 'Beaufort', '843', '', 30000, 25000, 2000, 2500, 300, 10, 80, 110, 14500, 15500, 13500, 2.2, 450000, 82000, 2500, 16000, 2200, 18200, 55.0, 30500, 1.2),
('29488', 32.9052, -80.6668, 'Walterboro', 'Walterboro', 'SC', 'Colleton', '843', '', 26000, 14000, 11000, 600, 150, 10, 90, 150, 12600, 13400, 10000, 2.5, 110000, 38000, 900, 11000, 800, 11800, 40.0, 25900, -0.2),
('31401', 32.0760, -81.0930, 'Savannah', 'Savannah', 'GA', 'Chatham', '912', '', 22000, 9000, 11500, 700, 500, 20, 80, 200, 10800, 11200, 10500, 1.9, 230000, 35000, 3000, 11000, 2600, 13600, 33.0, 22500, 0.8),
('29401', 32.7795, -79.9371, 'Charleston', 'Charleston', 'SC', 'Charleston', '843', '', 11000, 7500, 3000, 300, 150, 5, 20, 25, 5200, 5800, 5100, 1.8, 550000, 70000, 4000, 5200, 3800, 9000, 32.0, 11200, 1.5),
('29201', 34.0007, -81.0348, 'Columbia', 'Columbia', 'SC', 'Richland', '803', '', 18000, 8000, 9000, 500, 300, 10, 60, 130, 9500, 8500, 6000, 2.0, 190000, 34000, 3500, 6200, 3000, 9200, 28.0, 18400, 1.1);
