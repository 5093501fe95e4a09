<?php
// Shopware 4 up to 5.5: answers the shop's version, e.g. "5.2.27", the constant VERSION of the class
// Shopware (engine/Shopware/Application.php, before 4.2 engine/Shopware/Shopware.php).
// Lies in <shop>/engine/connectors/scswflex/<folder>/, four folders below the shop's root.
foreach (array('Application.php', 'Shopware.php') as $datei) {
    $datei = __DIR__ . '/../../../../engine/Shopware/' . $datei;
    if (is_file($datei) && preg_match("/const\\s+VERSION\\s*=\\s*'([^']*)'/", file_get_contents($datei), $treffer)) {
        exit($treffer[1]);
    }
}
echo 'Shopware Version nicht gefunden';
