-- Report "Inventarisierung Immobilie": the inventory records whose ids are in @inventarids, one row
-- per measure (a record without measures gets one row).
select i.id, replace(i.liegid, '-000', '') as rkv_id, i.jahr, i.quartal, i.persname,
    i.betriebsinfo, i.sonstigeinfo, i.schaden,
    m.name as massnahme, m.inbau, m.inbetrieb, m.abgeschlossen
from t_liegenschaft_inventarisierung i
left join t_liegenschaft_inventar_massnahme m on m.inventarid = i.id
where i.id in (@inventarids)
order by i.id, m.id
