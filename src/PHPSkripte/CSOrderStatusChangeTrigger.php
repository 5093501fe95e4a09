<?php
/**
 * Frontend controller of the shop, in engine/Shopware/Controllers/Frontend/, from Shopware 5.6 on
 * registered in frontend.xml:
 * /CSOrderStatusChangeTrigger?orderNumber=20001&statusType=order (or payment) sends the customer the
 * shop's status mail for the order's current order (or payment) status and answers "mail gesendet".
 */
class Shopware_Controllers_Frontend_CSOrderStatusChangeTrigger extends Enlight_Controller_Action
{
    public function indexAction()
    {
        $this->Front()->Plugins()->ViewRenderer()->setNoRender();
        $nummer = $this->Request()->getParam('orderNumber');
        $feld = $this->Request()->getParam('statusType') == 'payment' ? 'cleared' : 'status';
        $bestellung = Shopware()->Db()->fetchRow('SELECT id, ' . $feld . ' AS status FROM s_order WHERE ordernumber = ?', array($nummer));
        if (!$bestellung) {
            echo 'Bestellung ' . $nummer . ' nicht gefunden';
            return;
        }
        $mail = Shopware()->Modules()->Order()->createStatusMail($bestellung['id'], $bestellung['status']);
        if (!$mail) {
            echo 'Keine Statusmail für den Status ' . $bestellung['status'];
            return;
        }
        Shopware()->Modules()->Order()->sendStatusMail($mail);
        echo 'mail gesendet';
    }
}
