-- Provisioning\PhoneBook\PhoneBook.pck, the phone book database frmStart opens at start and
-- frmPhoneBook edits. Shipped empty; data.targets builds it with sqlite3 only when it is missing.
CREATE TABLE PhoneBook_Table (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Name TEXT COLLATE NOCASE,
    Contact TEXT COLLATE NOCASE,
    PhoneNb TEXT COLLATE NOCASE,
    EMail TEXT COLLATE NOCASE,
    Address TEXT COLLATE NOCASE,
    Zip TEXT COLLATE NOCASE,
    Town TEXT COLLATE NOCASE,
    Country TEXT COLLATE NOCASE
);
