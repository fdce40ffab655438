-- The names of a contact's phone numbers, each with the tblAddressBook column that holds it; the contact form's
-- phone buttons list them.
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (1, 'Assistant', 'PhoneAssistant');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (2, 'Business', 'PhoneBusiness1');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (3, 'Business 2', 'PhoneBusiness2');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (4, 'Business Fax', 'PhoneBusinessFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (5, 'Callback', 'PhoneCallback');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (6, 'Car', 'PhoneCar');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (7, 'Company', 'PhoneCompany');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (8, 'Home', 'PhoneHome');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (9, 'Home 2', 'PhoneHome2');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (10, 'Home Fax', 'PhoneHomeFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (11, 'ISDN', 'PhoneISDN');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (12, 'Mobile', 'PhoneMobile');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (13, 'Other', 'PhoneOther');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (14, 'Other Fax', 'PhoneOtherFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (15, 'Pager', 'PhonePager');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (16, 'Primary', 'PhonePrimary');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (17, 'Radio', 'PhoneRadio');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (18, 'Telex', 'PhoneTelex');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (19, 'TTY/TDD', 'PhoneTTYTDD');
GO
