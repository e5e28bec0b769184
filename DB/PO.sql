-- PO.mdb: purchase orders.
CREATE TABLE Orders (DateOrdered DATETIME);
