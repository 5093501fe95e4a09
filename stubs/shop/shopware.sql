-- Stand-in for the Shopware 5 shop database (MariaDB): the tables and columns that ObveZo uses,
-- with the few rows it expects (shop, root categories, customer group, taxes, states, country).
-- Plugin tables (live shopping, PayPal) and scswflex are left out: the
-- program checks for them or creates scswflex itself.
SET NAMES utf8;
SET foreign_key_checks = 0;

CREATE TABLE s_core_shops (id int AUTO_INCREMENT PRIMARY KEY, main_id int NULL, name varchar(255) NOT NULL, title varchar(255) NULL,
  position int NOT NULL DEFAULT 0, host varchar(255) NULL, base_path varchar(255) NULL, base_url varchar(255) NULL, hosts text NULL,
  secure tinyint(1) NOT NULL DEFAULT 0, template_id int NULL, document_template_id int NULL, category_id int NULL, locale_id int NULL,
  currency_id int NULL, customer_group_id int NULL, fallback_id int NULL, customer_scope tinyint(1) NOT NULL DEFAULT 0,
  `default` tinyint(1) NOT NULL DEFAULT 0, active tinyint(1) NOT NULL DEFAULT 1);
CREATE TABLE s_core_multilanguage (id int AUTO_INCREMENT PRIMARY KEY, isocode varchar(15) NOT NULL DEFAULT '', locale int NOT NULL DEFAULT 0,
  parentID int NOT NULL DEFAULT 0, flagstorefront varchar(255) NOT NULL DEFAULT '', flagbackend varchar(255) NOT NULL DEFAULT '',
  name varchar(255) NOT NULL DEFAULT '', defaultcustomergroup varchar(25) NOT NULL DEFAULT '', `default` int NOT NULL DEFAULT 0);
CREATE TABLE s_core_customergroups (id int AUTO_INCREMENT PRIMARY KEY, groupkey varchar(5) NOT NULL, description varchar(30) NOT NULL,
  tax tinyint(1) NOT NULL DEFAULT 0, taxinput tinyint(1) NOT NULL, mode int NOT NULL, discount double NOT NULL DEFAULT 0,
  minimumorder double NOT NULL DEFAULT 0, minimumordersurcharge double NOT NULL DEFAULT 0);
CREATE TABLE s_core_tax (id int AUTO_INCREMENT PRIMARY KEY, tax decimal(10,2) NOT NULL, description varchar(255) NOT NULL);
CREATE TABLE s_core_units (id int AUTO_INCREMENT PRIMARY KEY, unit varchar(255) NOT NULL, description varchar(255) NOT NULL);
CREATE TABLE s_core_pricegroups (id int AUTO_INCREMENT PRIMARY KEY, description varchar(255) NOT NULL);
CREATE TABLE s_core_states (id int PRIMARY KEY, name varchar(55) NOT NULL, description varchar(100) NOT NULL, position int NOT NULL,
  `group` varchar(25) NOT NULL, mail tinyint NOT NULL DEFAULT 0);
CREATE TABLE s_core_countries (id int AUTO_INCREMENT PRIMARY KEY, countryname varchar(255) NOT NULL, countryiso varchar(255) NOT NULL,
  areaID int NULL, countryen varchar(255) NOT NULL, position int NULL, notice text NULL, taxfree int NULL, taxfree_ustid int NULL,
  taxfree_ustid_checked int NULL, active int NULL, iso3 varchar(45) NULL, display_state_in_registration int NOT NULL DEFAULT 0,
  force_state_in_registration int NOT NULL DEFAULT 0);
CREATE TABLE s_core_countries_states (id int AUTO_INCREMENT PRIMARY KEY, countryID int NOT NULL, name varchar(255) NULL,
  shortcode varchar(255) NOT NULL, position int NULL, active int NULL);
CREATE TABLE s_core_paymentmeans (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, description varchar(255) NOT NULL,
  template varchar(255) NOT NULL DEFAULT '', class varchar(255) NOT NULL DEFAULT '', `table` varchar(70) NOT NULL DEFAULT '',
  hide int NOT NULL DEFAULT 0, additionaldescription text NULL, debit_percent double NOT NULL DEFAULT 0, surcharge double NOT NULL DEFAULT 0,
  position int NOT NULL DEFAULT 0, active int NOT NULL DEFAULT 1, esdactive int NOT NULL DEFAULT 0, source int NULL, action varchar(255) NULL);
CREATE TABLE s_core_payment_data (id int AUTO_INCREMENT PRIMARY KEY, payment_mean_id int NOT NULL, user_id int NOT NULL,
  use_billing_data int NULL, bankname varchar(255) NULL, bic varchar(50) NULL, iban varchar(50) NULL, account_number varchar(50) NULL,
  bank_code varchar(50) NULL, account_holder varchar(255) NULL, created_at datetime NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE s_premium_dispatch (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, type int NOT NULL DEFAULT 0,
  description varchar(255) NOT NULL DEFAULT '', comment varchar(255) NOT NULL DEFAULT '', active int NOT NULL DEFAULT 1, position int NOT NULL DEFAULT 0);
CREATE TABLE s_core_auth (id int AUTO_INCREMENT PRIMARY KEY, roleID int NOT NULL DEFAULT 1, username varchar(255) NOT NULL,
  password varchar(255) NOT NULL DEFAULT '', encoder varchar(255) NOT NULL DEFAULT 'LegacyBackendMd5', apiKey varchar(40) NULL,
  localeID int NOT NULL DEFAULT 1, sessionID varchar(128) NOT NULL DEFAULT '', lastlogin datetime NULL, name varchar(255) NOT NULL DEFAULT '',
  email varchar(120) NOT NULL DEFAULT '', active int NOT NULL DEFAULT 0, failedlogins int NOT NULL DEFAULT 0, lockeduntil datetime NULL);
CREATE TABLE s_core_plugins (id int AUTO_INCREMENT PRIMARY KEY, namespace varchar(255) NOT NULL DEFAULT 'Core', name varchar(255) NOT NULL,
  label varchar(255) NOT NULL DEFAULT '', source varchar(255) NOT NULL DEFAULT '', active int NOT NULL DEFAULT 0, version varchar(255) NOT NULL DEFAULT '1.0.0');
CREATE TABLE s_core_translations (id int AUTO_INCREMENT PRIMARY KEY, objecttype varchar(255) NOT NULL, objectdata longtext NOT NULL,
  objectkey int NOT NULL, objectlanguage varchar(255) NOT NULL, dirty int NULL DEFAULT 0,
  UNIQUE KEY objecttype (objecttype, objectkey, objectlanguage));
CREATE TABLE s_attribute_configuration (id int AUTO_INCREMENT PRIMARY KEY, table_name varchar(255) NOT NULL, column_name varchar(255) NOT NULL,
  column_type varchar(255) NOT NULL DEFAULT 'string', position int NULL, translatable int NOT NULL DEFAULT 0, display_in_backend int NOT NULL DEFAULT 1,
  custom int NOT NULL DEFAULT 0, help_text text NULL, support_text varchar(500) NULL, label varchar(255) NULL, entity varchar(500) NULL,
  array_store longtext NULL);

-- Categories (nested set columns kept for old versions)
CREATE TABLE s_categories (id int AUTO_INCREMENT PRIMARY KEY, parent int NULL, path varchar(255) NULL, description varchar(255) NOT NULL,
  position int NULL DEFAULT 0, `left` int NOT NULL DEFAULT 0, `right` int NOT NULL DEFAULT 0, level int NOT NULL DEFAULT 0,
  added datetime NOT NULL DEFAULT CURRENT_TIMESTAMP, changed datetime NOT NULL DEFAULT CURRENT_TIMESTAMP, metakeywords mediumtext NULL,
  metadescription mediumtext NULL, cmsheadline varchar(255) NULL, cmstext mediumtext NULL, template varchar(255) NULL, active int NOT NULL DEFAULT 1,
  blog int NOT NULL DEFAULT 0, external varchar(255) NULL, hidefilter int NOT NULL DEFAULT 0, hidetop int NOT NULL DEFAULT 0,
  mediaID int NULL, product_box_layout varchar(50) NULL, stream_id int NULL, hide_sortings int NOT NULL DEFAULT 0, sorting_ids text NULL,
  facet_ids text NULL, external_target varchar(255) NULL, shops varchar(255) NULL, meta_title varchar(255) NULL);
CREATE TABLE s_categories_attributes (id int AUTO_INCREMENT PRIMARY KEY, categoryID int NULL, attribute1 varchar(255) NULL,
  attribute2 varchar(255) NULL, attribute3 varchar(255) NULL, attribute4 varchar(255) NULL, attribute5 varchar(255) NULL, attribute6 varchar(255) NULL,
  UNIQUE KEY categoryID (categoryID));
CREATE TABLE s_categories_avoid_customergroups (categoryID int NOT NULL, customergroupID int NOT NULL, PRIMARY KEY (categoryID, customergroupID));
CREATE TABLE s_emarketing_banners (id int AUTO_INCREMENT PRIMARY KEY, description varchar(60) NOT NULL DEFAULT '', valid_from datetime NULL,
  valid_to datetime NULL, img varchar(100) NOT NULL DEFAULT '', link varchar(255) NOT NULL DEFAULT '', link_target varchar(255) NOT NULL DEFAULT '',
  categoryID int NOT NULL DEFAULT 0, extension varchar(25) NOT NULL DEFAULT '');
CREATE TABLE s_product_streams (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, conditions text NULL, type int NULL,
  sorting text NULL, description text NULL, sorting_id int NULL);

-- Articles
CREATE TABLE s_articles_supplier (id int AUTO_INCREMENT PRIMARY KEY, name varchar(100) NOT NULL, img varchar(255) NOT NULL DEFAULT '',
  link varchar(100) NOT NULL DEFAULT '', description longtext NULL, meta_title varchar(255) NULL, meta_description varchar(255) NULL,
  meta_keywords varchar(255) NULL, changed datetime NOT NULL DEFAULT CURRENT_TIMESTAMP);
CREATE TABLE s_articles_supplier_attributes (id int AUTO_INCREMENT PRIMARY KEY, supplierID int NULL, UNIQUE KEY supplierID (supplierID));
CREATE TABLE s_articles (id int AUTO_INCREMENT PRIMARY KEY, supplierID int NULL, name varchar(100) NOT NULL, description text NULL,
  description_long mediumtext NULL, shippingtime varchar(11) NULL, datum date NULL, active int NOT NULL DEFAULT 0, taxID int NULL,
  pseudosales int NOT NULL DEFAULT 0, topseller int NOT NULL DEFAULT 0, metaTitle varchar(255) NULL, keywords varchar(255) NULL,
  changetime datetime NOT NULL DEFAULT CURRENT_TIMESTAMP, pricegroupID int NULL, pricegroupActive int NOT NULL DEFAULT 0,
  filtergroupID int NULL, laststock int NOT NULL DEFAULT 0, crossbundlelook int NOT NULL DEFAULT 0, notification int NOT NULL DEFAULT 0,
  template varchar(255) NOT NULL DEFAULT '', mode int NOT NULL DEFAULT 0, main_detail_id int NULL, available_from datetime NULL,
  available_to datetime NULL, configurator_set_id int NULL);
CREATE TABLE s_articles_details (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL DEFAULT 0, ordernumber varchar(255) NOT NULL,
  suppliernumber varchar(255) NULL, kind int NOT NULL DEFAULT 0, additionaltext varchar(255) NULL, sales int NOT NULL DEFAULT 0,
  active int NOT NULL DEFAULT 0, instock int NULL, stockmin int NULL, laststock int NOT NULL DEFAULT 0, weight decimal(10,3) NULL,
  position int NOT NULL DEFAULT 0, width decimal(10,3) NULL, height decimal(10,3) NULL, length decimal(10,3) NULL, ean varchar(255) NULL,
  unitID int NULL, purchasesteps int NULL, maxpurchase int NULL, minpurchase int NOT NULL DEFAULT 1, purchaseunit decimal(11,4) NULL,
  referenceunit decimal(10,3) NULL, packunit varchar(255) NULL, releasedate date NULL, shippingfree int NOT NULL DEFAULT 0,
  shippingtime varchar(11) NULL, purchaseprice double NOT NULL DEFAULT 0, UNIQUE KEY ordernumber (ordernumber), KEY articleID (articleID));
CREATE TABLE s_articles_attributes (id int AUTO_INCREMENT PRIMARY KEY, articleID int NULL, articledetailsID int NULL,
  attr1 varchar(255) NULL, attr2 varchar(255) NULL, attr3 varchar(255) NULL, attr4 varchar(255) NULL, attr5 varchar(255) NULL,
  attr6 varchar(255) NULL, attr7 varchar(255) NULL, attr8 varchar(255) NULL, attr9 mediumtext NULL, attr10 mediumtext NULL,
  attr11 varchar(255) NULL, attr12 varchar(255) NULL, attr13 varchar(255) NULL, attr14 varchar(255) NULL, attr15 varchar(255) NULL,
  attr16 varchar(255) NULL, attr17 date NULL, attr18 mediumtext NULL, attr19 varchar(255) NULL, attr20 varchar(255) NULL,
  UNIQUE KEY articledetailsID (articledetailsID));
CREATE TABLE s_articles_prices (id int AUTO_INCREMENT PRIMARY KEY, pricegroup varchar(30) NOT NULL, `from` int NOT NULL, `to` varchar(30) NOT NULL,
  articleID int NOT NULL DEFAULT 0, articledetailsID int NOT NULL DEFAULT 0, price double NOT NULL DEFAULT 0, pseudoprice double NULL,
  baseprice double NULL, percent decimal(10,2) NULL, regulation_price double NULL, KEY articledetailsID (articledetailsID));
CREATE TABLE s_articles_categories (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, categoryID int NOT NULL,
  UNIQUE KEY articleID (articleID, categoryID));
CREATE TABLE s_articles_categories_ro (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, categoryID int NOT NULL, parentCategoryID int NOT NULL);
CREATE TABLE s_articles_categories_seo (id int AUTO_INCREMENT PRIMARY KEY, shop_id int NOT NULL, article_id int NOT NULL, category_id int NOT NULL);
CREATE TABLE s_articles_avoid_customergroups (articleID int NOT NULL, customergroupID int NOT NULL, PRIMARY KEY (articleID, customergroupID));
CREATE TABLE s_articles_relationships (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, relatedarticle varchar(255) NOT NULL);
CREATE TABLE s_articles_similar (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, relatedarticle varchar(255) NOT NULL);
CREATE TABLE s_articles_translations (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, languageID int NOT NULL, name varchar(255) NOT NULL,
  keywords mediumtext NOT NULL, description mediumtext NOT NULL, description_long mediumtext NOT NULL, description_clear mediumtext NULL,
  shippingtime varchar(11) NULL, attr1 varchar(255) NULL, attr2 varchar(255) NULL, attr3 varchar(255) NULL, attr4 varchar(255) NULL, attr5 varchar(255) NULL);
CREATE TABLE s_articles_information (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, description varchar(255) NOT NULL,
  link varchar(255) NOT NULL, target varchar(30) NOT NULL);
CREATE TABLE s_articles_downloads (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, description varchar(255) NOT NULL,
  filename varchar(255) NOT NULL, size double NOT NULL DEFAULT 0);
CREATE TABLE s_articles_img (id int AUTO_INCREMENT PRIMARY KEY, articleID int NULL, img varchar(100) NULL, main int NOT NULL DEFAULT 2,
  description varchar(255) NOT NULL DEFAULT '', position int NOT NULL DEFAULT 0, width int NOT NULL DEFAULT 0, height int NOT NULL DEFAULT 0,
  relations text NULL, extension varchar(255) NOT NULL DEFAULT '', parent_id int NULL, article_detail_id int NULL, media_id int NULL);
CREATE TABLE s_article_configurator_groups (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, description text NULL, position int NOT NULL DEFAULT 0, UNIQUE KEY name (name));
CREATE TABLE s_article_configurator_options (id int AUTO_INCREMENT PRIMARY KEY, group_id int NULL, name varchar(255) NOT NULL, position int NULL, media_id int NULL, UNIQUE KEY group_id (group_id, name));
CREATE TABLE s_article_configurator_sets (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, public tinyint(1) NOT NULL DEFAULT 0, type int NULL, UNIQUE KEY name (name));
CREATE TABLE s_article_configurator_set_group_relations (set_id int NOT NULL, group_id int NOT NULL, PRIMARY KEY (set_id, group_id));
CREATE TABLE s_article_configurator_set_option_relations (set_id int NOT NULL, option_id int NOT NULL, PRIMARY KEY (set_id, option_id));
CREATE TABLE s_article_configurator_option_relations (id int AUTO_INCREMENT PRIMARY KEY, article_id int NOT NULL, option_id int NOT NULL,
  UNIQUE KEY article_id (article_id, option_id));
CREATE TABLE s_filter (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, position int NOT NULL DEFAULT 0,
  comparable int NOT NULL DEFAULT 1, sortmode int NOT NULL DEFAULT 0);
CREATE TABLE s_filter_options (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) COLLATE utf8_bin NOT NULL, filterable int NOT NULL DEFAULT 1);
CREATE TABLE s_filter_relations (id int AUTO_INCREMENT PRIMARY KEY, groupID int NOT NULL, optionID int NOT NULL, position int NOT NULL DEFAULT 0);
CREATE TABLE s_filter_values (id int AUTO_INCREMENT PRIMARY KEY, optionID int NOT NULL, value varchar(255) COLLATE utf8_bin NOT NULL,
  position int NOT NULL DEFAULT 0, media_id int NULL);
CREATE TABLE s_filter_articles (articleID int NOT NULL, valueID int NOT NULL, PRIMARY KEY (articleID, valueID));

-- Media
CREATE TABLE s_media (id int AUTO_INCREMENT PRIMARY KEY, albumID int NOT NULL, name varchar(255) NOT NULL, description text NOT NULL,
  path varchar(255) NOT NULL, type varchar(50) NOT NULL, extension varchar(20) NOT NULL, file_size int NOT NULL DEFAULT 0,
  width int NULL, height int NULL, userID int NOT NULL DEFAULT 0, created date NOT NULL DEFAULT (CURRENT_DATE));
CREATE TABLE s_media_album_settings (id int AUTO_INCREMENT PRIMARY KEY, albumID int NOT NULL, create_thumbnails int NOT NULL DEFAULT 0,
  thumbnail_size text NOT NULL, icon varchar(50) NOT NULL DEFAULT '', thumbnail_high_dpi int NULL, thumbnail_quality int NULL,
  thumbnail_high_dpi_quality int NULL);

-- Customers
CREATE TABLE s_user (id int AUTO_INCREMENT PRIMARY KEY, password varchar(255) NOT NULL DEFAULT '', encoder varchar(255) NOT NULL DEFAULT 'md5',
  email varchar(70) NOT NULL, active int NOT NULL DEFAULT 0, accountmode int NOT NULL DEFAULT 0, confirmationkey varchar(100) NOT NULL DEFAULT '',
  paymentID int NOT NULL DEFAULT 0, firstlogin date NULL, lastlogin datetime NULL, sessionID varchar(128) NOT NULL DEFAULT '',
  newsletter int NOT NULL DEFAULT 0, validation varchar(255) NOT NULL DEFAULT '', affiliate int NOT NULL DEFAULT 0,
  customergroup varchar(15) NOT NULL DEFAULT 'EK', paymentpreset int NOT NULL DEFAULT 0, language varchar(10) NOT NULL DEFAULT '1',
  subshopID int NOT NULL DEFAULT 1, referer varchar(255) NOT NULL DEFAULT '', pricegroupID int NULL, internalcomment mediumtext NULL,
  failedlogins int NOT NULL DEFAULT 0, lockeduntil datetime NULL, default_billing_address_id int NULL, default_shipping_address_id int NULL,
  title varchar(100) NULL, salutation varchar(30) NULL, firstname varchar(255) NULL, lastname varchar(255) NULL, birthday date NULL,
  customernumber varchar(30) NULL);
CREATE TABLE s_user_attributes (id int AUTO_INCREMENT PRIMARY KEY, userID int NULL, swag_pricegroup int NULL, UNIQUE KEY userID (userID));
-- Customer-specific prices (price group plugin); scsw_ltzaend is the program's own column.
CREATE TABLE s_plugin_pricegroups (id int AUTO_INCREMENT PRIMARY KEY, name varchar(255) NOT NULL, gross int NOT NULL DEFAULT 0, active int NOT NULL DEFAULT 0);
CREATE TABLE s_plugin_pricegroups_prices (id int AUTO_INCREMENT PRIMARY KEY, pricegroup int NOT NULL, `from` int NOT NULL, `to` varchar(30) NOT NULL,
  articleID int NOT NULL, articledetailsID int NOT NULL, price double NOT NULL DEFAULT 0, scsw_ltzaend datetime NULL);
-- Bundles (bundle plugin): the bundle at its main article, its further articles, its price per customer group and the
-- main article's detail it is limited to.
CREATE TABLE s_articles_bundles (id int AUTO_INCREMENT PRIMARY KEY, articleID int NOT NULL, name varchar(255) NOT NULL, active int NOT NULL DEFAULT 0,
  rab_type varchar(255) NOT NULL, ordernumber varchar(255) NOT NULL, datum datetime NOT NULL, bundle_type int NOT NULL DEFAULT 1);
CREATE TABLE s_articles_bundles_articles (id int AUTO_INCREMENT PRIMARY KEY, bundle_id int NOT NULL, article_detail_id int NOT NULL,
  quantity int NOT NULL DEFAULT 1, position int NULL);
CREATE TABLE s_articles_bundles_prices (id int AUTO_INCREMENT PRIMARY KEY, bundle_id int NOT NULL, customer_group_id int NOT NULL, price double NOT NULL DEFAULT 0);
CREATE TABLE s_articles_bundles_stint (id int AUTO_INCREMENT PRIMARY KEY, bundle_id int NOT NULL, article_detail_id int NOT NULL);
CREATE TABLE s_user_addresses (id int AUTO_INCREMENT PRIMARY KEY, user_id int NOT NULL, company varchar(255) NULL, department varchar(35) NULL,
  salutation varchar(30) NOT NULL DEFAULT '', title varchar(100) NULL, firstname varchar(255) NOT NULL DEFAULT '', lastname varchar(255) NOT NULL DEFAULT '',
  street varchar(255) NULL, zipcode varchar(50) NOT NULL DEFAULT '', city varchar(70) NOT NULL DEFAULT '', phone varchar(40) NULL,
  country_id int NOT NULL DEFAULT 2, state_id int NULL, ustid varchar(50) NULL, additional_address_line1 varchar(255) NULL,
  additional_address_line2 varchar(255) NULL);
CREATE TABLE s_user_addresses_attributes (id int AUTO_INCREMENT PRIMARY KEY, address_id int NULL, text1 varchar(255) NULL, text2 varchar(255) NULL,
  text3 varchar(255) NULL, text4 varchar(255) NULL, text5 varchar(255) NULL, text6 varchar(255) NULL, UNIQUE KEY address_id (address_id));
CREATE TABLE s_user_billingaddress (id int AUTO_INCREMENT PRIMARY KEY, userID int NOT NULL DEFAULT 0, company varchar(255) NOT NULL DEFAULT '',
  department varchar(35) NOT NULL DEFAULT '', salutation varchar(30) NOT NULL DEFAULT '', customernumber varchar(30) NULL,
  firstname varchar(50) NOT NULL DEFAULT '', lastname varchar(60) NOT NULL DEFAULT '', street varchar(255) NULL, zipcode varchar(50) NOT NULL DEFAULT '',
  city varchar(70) NOT NULL DEFAULT '', phone varchar(40) NOT NULL DEFAULT '', countryID int NOT NULL DEFAULT 0, stateID int NULL,
  ustid varchar(50) NULL, additional_address_line1 varchar(255) NULL, additional_address_line2 varchar(255) NULL, title varchar(100) NULL);
CREATE TABLE s_user_billingaddress_attributes (id int AUTO_INCREMENT PRIMARY KEY, billingID int NULL, text1 varchar(255) NULL,
  text2 varchar(255) NULL, text3 varchar(255) NULL, text4 varchar(255) NULL, text5 varchar(255) NULL, text6 varchar(255) NULL);
CREATE TABLE s_user_shippingaddress (id int AUTO_INCREMENT PRIMARY KEY, userID int NOT NULL DEFAULT 0, company varchar(255) NOT NULL DEFAULT '',
  department varchar(35) NOT NULL DEFAULT '', salutation varchar(30) NOT NULL DEFAULT '', firstname varchar(50) NOT NULL DEFAULT '',
  lastname varchar(60) NOT NULL DEFAULT '', street varchar(255) NULL, zipcode varchar(50) NOT NULL DEFAULT '', city varchar(70) NOT NULL DEFAULT '',
  countryID int NULL, stateID int NULL, additional_address_line1 varchar(255) NULL, additional_address_line2 varchar(255) NULL, title varchar(100) NULL);
CREATE TABLE s_user_shippingaddress_attributes (id int AUTO_INCREMENT PRIMARY KEY, shippingID int NULL, text1 varchar(255) NULL,
  text2 varchar(255) NULL, text3 varchar(255) NULL, text4 varchar(255) NULL, text5 varchar(255) NULL, text6 varchar(255) NULL);
CREATE TABLE s_user_debit (id int AUTO_INCREMENT PRIMARY KEY, userID int NOT NULL DEFAULT 0, account varchar(30) NOT NULL DEFAULT '',
  bankcode varchar(30) NOT NULL DEFAULT '', bankname varchar(255) NOT NULL DEFAULT '', bankholder varchar(255) NOT NULL DEFAULT '');

-- Orders
CREATE TABLE s_order (id int AUTO_INCREMENT PRIMARY KEY, ordernumber varchar(255) NULL, userID int NOT NULL DEFAULT 0,
  invoice_amount double NOT NULL DEFAULT 0, invoice_amount_net double NOT NULL DEFAULT 0, invoice_shipping double NOT NULL DEFAULT 0,
  invoice_shipping_net double NOT NULL DEFAULT 0, ordertime datetime NULL, status int NOT NULL DEFAULT 0, cleared int NOT NULL DEFAULT 0,
  paymentID int NOT NULL DEFAULT 0, transactionID varchar(255) NOT NULL DEFAULT '', comment mediumtext NULL, customercomment mediumtext NULL,
  internalcomment mediumtext NULL, net int NOT NULL DEFAULT 0, taxfree int NOT NULL DEFAULT 0, partnerID varchar(255) NOT NULL DEFAULT '',
  temporaryID varchar(255) NOT NULL DEFAULT '', referer mediumtext NULL, cleareddate datetime NULL, trackingcode varchar(255) NOT NULL DEFAULT '',
  language varchar(10) NOT NULL DEFAULT '1', dispatchID int NOT NULL DEFAULT 0, currency varchar(5) NOT NULL DEFAULT 'EUR',
  currencyFactor double NOT NULL DEFAULT 1, subshopID int NOT NULL DEFAULT 1, remote_addr varchar(255) NULL, deviceType varchar(50) NULL,
  is_proportional_calculation tinyint(1) NOT NULL DEFAULT 0, changed datetime NULL);
CREATE TABLE s_order_attributes (id int AUTO_INCREMENT PRIMARY KEY, orderID int NULL, attribute1 mediumtext NULL, attribute2 mediumtext NULL,
  attribute3 mediumtext NULL, attribute4 mediumtext NULL, attribute5 mediumtext NULL, attribute6 mediumtext NULL, UNIQUE KEY orderID (orderID));
CREATE TABLE s_order_details (id int AUTO_INCREMENT PRIMARY KEY, orderID int NOT NULL DEFAULT 0, ordernumber varchar(255) NOT NULL DEFAULT '',
  articleID int NOT NULL DEFAULT 0, articleordernumber varchar(255) NOT NULL DEFAULT '', price double NOT NULL DEFAULT 0, quantity int NOT NULL DEFAULT 0,
  name varchar(255) NOT NULL DEFAULT '', status int NOT NULL DEFAULT 0, shipped int NOT NULL DEFAULT 0, shippedgroup int NOT NULL DEFAULT 0,
  releasedate date NULL, modus int NOT NULL DEFAULT 0, esdarticle int NOT NULL DEFAULT 0, taxID int NULL, tax_rate double NOT NULL DEFAULT 0,
  config mediumtext NULL, ean varchar(255) NULL, unit varchar(255) NULL, pack_unit varchar(255) NULL, articleDetailID int NULL);
CREATE TABLE s_order_details_attributes (id int AUTO_INCREMENT PRIMARY KEY, detailID int NULL, attribute1 varchar(255) NULL,
  attribute2 varchar(255) NULL, attribute3 varchar(255) NULL, attribute4 varchar(255) NULL, attribute5 varchar(255) NULL, attribute6 varchar(255) NULL,
  swag_custom_products_configuration_hash varchar(255) NULL, UNIQUE KEY detailID (detailID));
CREATE TABLE s_order_billingaddress (id int AUTO_INCREMENT PRIMARY KEY, userID int NULL, orderID int NOT NULL, company varchar(255) NOT NULL DEFAULT '',
  department varchar(35) NOT NULL DEFAULT '', salutation varchar(30) NOT NULL DEFAULT '', customernumber varchar(30) NULL,
  firstname varchar(255) NOT NULL DEFAULT '', lastname varchar(255) NOT NULL DEFAULT '', street varchar(255) NULL, zipcode varchar(50) NOT NULL DEFAULT '',
  city varchar(70) NOT NULL DEFAULT '', phone varchar(40) NOT NULL DEFAULT '', countryID int NOT NULL DEFAULT 0, stateID int NULL, ustid varchar(50) NULL,
  additional_address_line1 varchar(255) NULL, additional_address_line2 varchar(255) NULL, title varchar(100) NULL);
CREATE TABLE s_order_billingaddress_attributes (id int AUTO_INCREMENT PRIMARY KEY, billingID int NULL, text1 varchar(255) NULL,
  text2 varchar(255) NULL, text3 varchar(255) NULL, text4 varchar(255) NULL, text5 varchar(255) NULL, text6 varchar(255) NULL);
CREATE TABLE s_order_shippingaddress (id int AUTO_INCREMENT PRIMARY KEY, userID int NULL, orderID int NOT NULL, company varchar(255) NOT NULL DEFAULT '',
  department varchar(35) NOT NULL DEFAULT '', salutation varchar(30) NOT NULL DEFAULT '', firstname varchar(255) NOT NULL DEFAULT '',
  lastname varchar(255) NOT NULL DEFAULT '', street varchar(255) NULL, zipcode varchar(50) NOT NULL DEFAULT '', city varchar(70) NOT NULL DEFAULT '',
  phone varchar(40) NULL, countryID int NOT NULL DEFAULT 0, stateID int NULL, additional_address_line1 varchar(255) NULL,
  additional_address_line2 varchar(255) NULL, title varchar(100) NULL);
CREATE TABLE s_order_shippingaddress_attributes (id int AUTO_INCREMENT PRIMARY KEY, shippingID int NULL, text1 varchar(255) NULL,
  text2 varchar(255) NULL, text3 varchar(255) NULL, text4 varchar(255) NULL, text5 varchar(255) NULL, text6 varchar(255) NULL);
CREATE TABLE s_order_history (id int AUTO_INCREMENT PRIMARY KEY, orderID int NOT NULL, userID int NULL, previous_order_status_id int NULL,
  order_status_id int NULL, previous_payment_status_id int NULL, payment_status_id int NULL, comment mediumtext NULL,
  change_date datetime NULL);
CREATE TABLE s_order_number (id int AUTO_INCREMENT PRIMARY KEY, number int NOT NULL DEFAULT 0, name varchar(255) NOT NULL, `desc` varchar(255) NOT NULL);
SET foreign_key_checks = 1;

-- Rows the program expects
INSERT INTO s_core_shops (id, main_id, name, title, category_id, locale_id, currency_id, customer_group_id, `default`, active, host, base_path)
  VALUES (1, NULL, 'Deutsch', 'Deutsch', 3, 1, 1, 1, 1, 1, 'localhost', '');
INSERT INTO s_core_multilanguage (id, isocode, locale, name, defaultcustomergroup, `default`) VALUES (1, 'de', 1, 'Deutsch', 'EK', 1);
INSERT INTO s_core_customergroups (id, groupkey, description, tax, taxinput, mode) VALUES (1, 'EK', 'Shopkunden', 1, 1, 0), (2, 'H', 'Händler', 0, 0, 0);
INSERT INTO s_categories (id, parent, path, description, position, `left`, `right`, level, active) VALUES
  (1, NULL, NULL, 'Root', 0, 1, 4, 0, 1), (3, 1, '|1|', 'Deutsch', 0, 2, 3, 1, 1);
INSERT INTO s_core_tax (id, tax, description) VALUES (1, 19.00, '19%'), (4, 7.00, '7 %');
INSERT INTO s_core_units (id, unit, description) VALUES (1, 'l', 'Liter'), (2, 'g', 'Gramm'), (9, 'Stck.', 'Stück');
INSERT INTO s_core_pricegroups (id, description) VALUES (1, 'Standard');
INSERT INTO s_core_countries (id, countryname, countryiso, areaID, countryen, position, active, iso3) VALUES
  (2, 'Deutschland', 'DE', 1, 'GERMANY', 1, 1, 'DEU'), (23, 'Österreich', 'AT', 3, 'AUSTRIA', 1, 1, 'AUT'), (26, 'Schweiz', 'CH', 3, 'SWITZERLAND', 1, 1, 'CHE');
INSERT INTO s_core_paymentmeans (id, name, description, position, active) VALUES
  (2, 'debit', 'Lastschrift', 4, 1), (3, 'cash', 'Nachnahme', 2, 1), (4, 'invoice', 'Rechnung', 3, 1), (5, 'prepayment', 'Vorkasse', 1, 1);
INSERT INTO s_premium_dispatch (id, name, description, active, position) VALUES (9, 'Standard Versand', '', 1, 0);
INSERT INTO s_core_states (id, name, description, position, `group`, mail) VALUES
  (-1, 'cancelled', 'Abgebrochen', 25, 'state', 0), (0, 'open', 'Offen', 1, 'state', 1), (1, 'in_process', 'In Bearbeitung (Wartet)', 2, 'state', 1),
  (2, 'completed', 'Komplett abgeschlossen', 3, 'state', 0), (3, 'partially_completed', 'Teilweise abgeschlossen', 4, 'state', 0),
  (4, 'cancelled_rejected', 'Storniert / Abgelehnt', 5, 'state', 1), (5, 'ready_for_delivery', 'Zur Lieferung bereit', 6, 'state', 1),
  (6, 'partially_delivered', 'Teilweise ausgeliefert', 7, 'state', 1), (7, 'completely_delivered', 'Komplett ausgeliefert', 8, 'state', 1),
  (8, 'clarification_required', 'Klärung notwendig', 9, 'state', 1),
  (9, 'partially_invoiced', 'Teilweise in Rechnung gestellt', 1, 'payment', 0), (10, 'completely_invoiced', 'Komplett in Rechnung gestellt', 2, 'payment', 0),
  (11, 'partially_paid', 'Teilweise bezahlt', 3, 'payment', 0), (12, 'completely_paid', 'Komplett bezahlt', 4, 'payment', 0),
  (17, 'open', 'Offen', 9, 'payment', 0), (35, 'review_necessary', 'Überprüfung notwendig', 13, 'payment', 0);
INSERT INTO s_media_album_settings (albumID, create_thumbnails, thumbnail_size, icon) VALUES (-1, 1, '200x200;600x600;1280x1280', 'sprite-inbox');
INSERT INTO s_core_auth (id, roleID, username, apiKey, name, active) VALUES (1, 1, 'AllerexAPI', 'standin-api-key', 'API', 1);
INSERT INTO s_order_number (number, name, `desc`) VALUES (20000, 'invoice', 'Bestellungen'), (20000, 'user', 'Kunden');
