<?php
// Shopware 5.6 and later: answers the shop's version, e.g. "5.7.18", from the shop's kernel.
// Lies in <shop>/engine/connectors/scswflex/<folder>/, four folders below the shop's root.
chdir(__DIR__ . '/../../../..');
require 'autoload.php';
$kernel = new \Shopware\Kernel(getenv('SHOPWARE_ENV') ?: 'production', false);
$kernel->boot();
echo $kernel->getContainer()->getParameter('shopware.release.version');
