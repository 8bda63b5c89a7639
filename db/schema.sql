-- PostgreSQL in place of the SQL Server database that held pr_hd_GetStdViewTradeCalendar.
CREATE TABLE trade_calendar (application_id int, product_code text, milestone text, milestone_date date);

-- The argument names keep the page's case; the dates arrive as MM/DD/YYYY text; a filter left out takes its NULL default and matches all.
CREATE FUNCTION pr_hd_GetStdViewTradeCalendar("p_applicationId" int DEFAULT NULL, "p_productCode" text DEFAULT NULL,
    "p_FromDate" text DEFAULT NULL, "p_ToDate" text DEFAULT NULL) RETURNS SETOF trade_calendar AS $$
  SELECT * FROM trade_calendar
  WHERE milestone_date BETWEEN to_date("p_FromDate", 'MM/DD/YYYY') AND to_date("p_ToDate", 'MM/DD/YYYY')
    AND ("p_applicationId" IS NULL OR application_id = "p_applicationId")
    AND ("p_productCode" IS NULL OR product_code = "p_productCode")
  ORDER BY milestone_date
$$ LANGUAGE sql;

INSERT INTO trade_calendar VALUES
  (101, 'LC', 'Issued', '2026-10-30'),
  (101, 'LC', 'Documents Received', '2026-11-01'),
  (102, 'BG', 'Issued', '2026-11-04'),
  (101, 'LC', 'Documents Checked', '2026-11-09'),
  (103, 'LC', 'Issued', '2026-11-13'),
  (102, 'BG', 'Amended', '2026-11-20'),
  (101, 'LC', 'Payment Due', '2026-11-27'),
  (103, 'LC', 'Documents Received', '2026-12-03'),
  (101, 'BG', 'Issued', '2026-12-10'),
  (103, 'LC', 'Payment Due', '2026-12-18'),
  (104, 'BG', 'Issued', '2026-12-28'),
  (102, 'BG', 'Claim Paid', '2027-01-06'),
  (104, 'BG', 'Amended', '2027-01-15'),
  (103, 'LC', 'Settled', '2027-01-31'),
  (104, 'BG', 'Expired', '2027-02-01');
