-- A few rows to try the program with; start.sh runs this after schema.sql on a new database.
-- Pictures, CABs and themes are looked up under urlhead (the web server's folder).
INSERT INTO MainApps (Title, Version, Description, Author, Pic, Cablink, Cabsize, Platform, Weblink, License, Downloads, Rating, Ratingamnt, Actualrating, Category)
VALUES ('Notes', '1.0', 'A plain note pad.', 'Sample Author', 'pics/notes.png', 'cabs/notes.cab', '120 KB', 'WM6', 'http://www.example.com/notes', 'FREE', 12, 4, 17, 4.25, 'Utilities');
INSERT INTO MainApps (Title, Version, Description, Author, Pic, Cablink, Cabsize, Platform, Weblink, License, Downloads, Rating, Ratingamnt, Actualrating, Category)
VALUES ('Chess', '2.1', 'Chess against the handheld.', 'Sample Author', 'pics/chess.png', 'cabs/chess.cab', '480 KB', 'WM6', 'http://www.example.com/chess', 'DEMO', 30, 2, 6, 3, 'Games');
INSERT INTO Wallpapers (Description, Downloads, ImageThumb, Image, TSKFile, Author, Weblink)
VALUES ('Blue', 3, 'themes/blue_thumb.png', 'themes/blue.png', 'themes/blue.tsk', 'Sample Author', 'http://www.example.com/blue');
INSERT INTO Ads (AdPicHead, AdLink, Clickable) VALUES ('ads/ad1.png', 'http://www.example.com/ad1', 1);
INSERT INTO ForumTopics (Topic, Name, Location) VALUES ('Welcome to the forum', 'Admin', 'Spain');
