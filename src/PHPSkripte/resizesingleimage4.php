<?php
// Shopware 4: makes one thumbnail of a shop image with GD.
// ?filename=media/image/a.jpg&subfolder=&w=200&h=200&destext=jpg&format=jpeg scales the image to fit
// 200 x 200 (never larger), writes media/image/thumbnail/<subfolder>a_200x200.jpg and answers "success".
// Lies in <shop>/engine/connectors/scswflex/<folder>/, four folders below the shop's root.
$shop = __DIR__ . '/../../../../';
$datei = str_replace('..', '', $_GET['filename']);
$breite = (int) $_GET['w'];
$hoehe = (int) $_GET['h'];
$bild = is_file($shop . $datei) ? imagecreatefromstring(file_get_contents($shop . $datei)) : false;
if (!$bild || $breite < 1 || $hoehe < 1) {
    exit('Bild kann nicht gelesen werden: ' . $datei);
}
$faktor = min(1, $breite / imagesx($bild), $hoehe / imagesy($bild));
$breite = max(1, (int) round(imagesx($bild) * $faktor));
$hoehe = max(1, (int) round(imagesy($bild) * $faktor));
$thumbnail = imagecreatetruecolor($breite, $hoehe);
imagecopyresampled($thumbnail, $bild, 0, 0, 0, 0, $breite, $hoehe, imagesx($bild), imagesy($bild));
$ziel = $shop . dirname($datei) . '/thumbnail/' . str_replace('..', '', $_GET['subfolder']) . pathinfo($datei, PATHINFO_FILENAME) . '_' . (int) $_GET['w'] . 'x' . (int) $_GET['h'] . '.' . $_GET['destext'];
if (!is_dir(dirname($ziel))) {
    mkdir(dirname($ziel), 0777, true);
}
$geschrieben = $_GET['format'] == 'png' ? imagepng($thumbnail, $ziel) : imagejpeg($thumbnail, $ziel, 90);
echo $geschrieben ? 'success' : 'Thumbnail kann nicht geschrieben werden: ' . $ziel;
