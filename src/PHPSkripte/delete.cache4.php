<?php
// Shopware 4.0: empties the folders below the shop's cache folder cache/ (templates, database, proxies ...);
// they stay, as do the files beside them. Answers "success", else the paths that could not be removed.
// Lies in <shop>/engine/connectors/scswflex/<folder>/, four folders below the shop's root.
function leeren($ordner)
{
    $fehler = '';
    foreach (array_diff(scandir($ordner), array('.', '..')) as $name) {
        $pfad = $ordner . '/' . $name;
        if (is_dir($pfad) && !is_link($pfad)) {
            $fehler .= leeren($pfad);
            $geloescht = @rmdir($pfad);
        } else {
            $geloescht = @unlink($pfad);
        }
        if (!$geloescht) {
            $fehler .= $pfad . '<br />';
        }
    }
    return $fehler;
}
// delete.cache41.php sets $cache to its own folder before it includes this script.
if (!isset($cache)) {
    $cache = __DIR__ . '/../../../../cache';
}
if (!is_dir($cache)) {
    exit('Cache-Ordner nicht gefunden: ' . $cache);
}
$fehler = '';
foreach (glob($cache . '/*', GLOB_ONLYDIR) as $ordner) {
    $fehler .= leeren($ordner);
}
echo $fehler == '' ? 'success' : $fehler;
