-- The names of a contact's phone numbers, each with the tblAddressBook column that holds it; the contact form's
-- phone buttons list them. Each is numbered by the contact form's hold box of its column (txtHoldPhone1 to 19), the
-- slots an individual's phone layout names (AddressBookPhoneId - 1; the default "4,17,10,5,6" shows Primary,
-- Business, Mobile, Business Fax and Home).
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (1, 'Assistant', 'PhoneAssistant');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (2, 'Callback', 'PhoneCallback');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (3, 'Car', 'PhoneCar');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (4, 'Company', 'PhoneCompany');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (5, 'Primary', 'PhonePrimary');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (6, 'Business Fax', 'PhoneBusinessFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (7, 'Home', 'PhoneHome');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (8, 'Home 2', 'PhoneHome2');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (9, 'Home Fax', 'PhoneHomeFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (10, 'ISDN', 'PhoneISDN');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (11, 'Mobile', 'PhoneMobile');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (12, 'Other', 'PhoneOther');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (13, 'Other Fax', 'PhoneOtherFax');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (14, 'Pager', 'PhonePager');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (15, 'Radio', 'PhoneRadio');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (16, 'Telex', 'PhoneTelex');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (17, 'TTY/TDD', 'PhoneTTYTDD');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (18, 'Business', 'PhoneBusiness1');
INSERT INTO tblAddressBookPhoneNames (AddressBookPhoneId, AddressBookPhoneName, AddressBookDBPhoneName) VALUES (19, 'Business 2', 'PhoneBusiness2');
GO
