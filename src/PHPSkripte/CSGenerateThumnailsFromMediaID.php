<?php
/**
 * Frontend controller of the shop (Shopware 5.1 and later), in engine/Shopware/Controllers/Frontend/,
 * from 5.6 on registered in frontend.xml:
 * /CSGenerateThumnailsFromMediaID?mediaId=12&albumId=-1 has the shop's thumbnail manager make the
 * thumbnails of the medium (the sizes of its album) and answers "success", else the error.
 */
class Shopware_Controllers_Frontend_CSGenerateThumnailsFromMediaID extends Enlight_Controller_Action
{
    public function indexAction()
    {
        $this->Front()->Plugins()->ViewRenderer()->setNoRender();
        $id = (int) $this->Request()->getParam('mediaId');
        $media = Shopware()->Models()->find('Shopware\Models\Media\Media', $id);
        if (!$media) {
            echo 'Media by id ' . $id . ' not found';
            return;
        }
        try {
            Shopware()->Container()->get('thumbnail_manager')->createMediaThumbnail($media, array(), true);
        } catch (Exception $e) {
            echo $e->getMessage();
            return;
        }
        echo 'success';
    }
}
