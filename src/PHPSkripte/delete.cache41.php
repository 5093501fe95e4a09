<?php
// Shopware 4.1 and later: empties the folders below the shop's cache folder var/cache/ (before Shopware 5
// cache/) as delete.cache4.php does, which lies beside it. Answers "success", else the paths that could not
// be removed. Lies in <shop>/engine/connectors/scswflex/<folder>/, four folders below the shop's root.
$shop = __DIR__ . '/../../../../';
$cache = is_dir($shop . 'var/cache') ? $shop . 'var/cache' : $shop . 'cache';
require __DIR__ . '/delete.cache4.php';
