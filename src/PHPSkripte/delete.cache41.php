<?php
// Shopware 4.1 and later: empties the folders below the shop's cache folder var/cache/ (before Shopware 5
// cache/); they stay, as do the files beside them. Answers "success", else the paths that could not be removed.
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
$shop = __DIR__ . '/../../../../';
$cache = is_dir($shop . 'var/cache') ? $shop . 'var/cache' : $shop . 'cache';
if (!is_dir($cache)) {
    exit('Cache-Ordner nicht gefunden: ' . $cache);
}
$fehler = '';
foreach (glob($cache . '/*', GLOB_ONLYDIR) as $ordner) {
    $fehler .= leeren($ordner);
}
echo $fehler == '' ? 'success' : $fehler;
