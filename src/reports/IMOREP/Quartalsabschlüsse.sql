-- Report "Quartalsabschlüsse": the closed inventory records from @startyear on, one row per record,
-- with the property or object id as the list shows it (without "-000").
select replace(liegid, '-000', '') as rkv_id, jahr, quartal
from t_liegenschaft_inventarisierung
where abschluss <> 0 and jahr >= @startyear
order by rkv_id, jahr, quartal
