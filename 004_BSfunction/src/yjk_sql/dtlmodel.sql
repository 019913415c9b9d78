-- dtlmodel.sdb (YJK model database, in the project folder): the tables and columns that
-- yjk_sql.dtlmodel reads. Lengths in mm, loads in kN/m2 or kN.
create table tower_story_info (fid integer primary key, code_number integer, story_id integer, story_dead_force real, story_height real, story_lc text);
create table beam_section_definitions (section_prop_id integer primary key, section_info text, beam_mat integer, shape_method integer, section_name text);
create table column_section_definitions (section_prop_id integer primary key, section_info text, column_mat integer, shape_method integer, section_name text, rotate real);
create table brace_section_definitions (section_prop_id integer primary key, section_info text, brace_mat integer, shape_method integer, section_name text, rotate real, brace_use_method integer);
create table beam_definitions (beam_id integer primary key, std_flr_id integer, section_prop_id integer, start_point_x real, start_point_y real, end_point_x real, end_point_y real, start_h_diff real, end_h_diff real, beam_vertical_eccentric real, rotate real);
create table column_definitions (column_id integer primary key, std_flr_id integer, section_prop_id integer, point_x real, point_y real, eccentricity_x real, eccentricity_y real);
create table wall_definitions (wall_id integer primary key, std_flr_id integer, wall_thick real);
create table wall (wall_id integer primary key, start_point_x real, start_point_y real, end_point_x real, end_point_y real, horizontal_eccentricity real);
create table wall_concentrated_load (std_flr_id integer, Pz real);
create table std_flr_load (fid integer primary key, DeadLoad real, LiveLoad real);
create table std_flr_slab_conc_load (std_flr_id integer, Conc real);
create table std_flr_slab_thick (std_flr_id integer, Thick real);
-- A slab: point_x and point_y hold its outline vertices, comma-separated; dead_load and live_load
-- its surface loads.
create table slab_definitions (slab_id integer primary key, std_flr_id integer, point_x text, point_y text, h_diff real, slab_type integer, dead_load real, live_load real, is_hole integer);
-- A load on a beam: load_shape is its value text, load_type its case kind.
create table beam_load (load_id integer primary key, beam_id integer, load_type integer, load_shape text);
